<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportDataSelectedProduct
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

    Friend WithEvents lvwExportRegion As System.Windows.Forms.ListView
    Friend WithEvents chdSelectRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdRegionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents grbSelectRegion As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExportRegionSummary As System.Windows.Forms.ListView
    Friend WithEvents chdExportRegionSummary As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportSummaryRegionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblExportRegionSummary As System.Windows.Forms.Label
    Friend WithEvents xcmdExportPrevious As MyXPButton.MyXPButton
    Friend WithEvents xcmdExportNext As MyXPButton.MyXPButton
    Friend WithEvents xcmdExportData As MyXPButton.MyXPButton
    Friend WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents pnlTransferDataProgress As System.Windows.Forms.Panel
    Friend WithEvents pgbDataProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDataProgress As System.Windows.Forms.Label
    Friend WithEvents chdShopInRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSelectRegion As System.Windows.Forms.Label
    Friend WithEvents grbExportSummary As System.Windows.Forms.GroupBox
    Friend WithEvents lblExportSummary As System.Windows.Forms.Label
    Friend WithEvents chkSelectAllRegion As System.Windows.Forms.CheckBox
    Friend WithEvents lvwProductData As System.Windows.Forms.ListView
    Friend WithEvents chdProductNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdProductCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdProductName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwExportProductData As System.Windows.Forms.ListView
    Friend WithEvents lblExportProductData As System.Windows.Forms.Label
    Friend WithEvents cboSelectExportProductLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblExportProductLevel As System.Windows.Forms.Label
    Friend WithEvents cboExportProductGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblExportProductGroup As System.Windows.Forms.Label
    Friend WithEvents cboExportProductDept As System.Windows.Forms.ComboBox
    Friend WithEvents lblProductDept As System.Windows.Forms.Label
    Friend WithEvents xcmdDeleteExportProductData As MyXPButton.MyXPButton
    Friend WithEvents grbSelectExportProductData As System.Windows.Forms.GroupBox
    Friend WithEvents chdExportProductNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportProductCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportProductName As System.Windows.Forms.ColumnHeader
    Friend WithEvents xcmdSelectExportProductData As MyXPButton.MyXPButton
    Friend WithEvents lblExportProductSummary As System.Windows.Forms.Label
    Friend WithEvents grbExportValidateProduct As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExportProductSummary As System.Windows.Forms.ListView
    Friend WithEvents chdExportSummaryProductNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportSummaryProductCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportSummaryProductName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwValidateExportProductData As System.Windows.Forms.ListView
    Friend WithEvents chdValidateNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdValidateProductCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdValidateProductName As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboValidateProductLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblValidateProductLevel As System.Windows.Forms.Label
    Friend WithEvents chdValidateProductNote As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdValidateShopName As System.Windows.Forms.ColumnHeader
    Friend WithEvents xcmdSelectAllExportProductData As MyXPButton.MyXPButton
    Friend WithEvents xcmdValidateExportProduct As MyXPButton.MyXPButton
    Friend WithEvents xcmdDeleteAllExportProductData As MyXPButton.MyXPButton
    Friend WithEvents lblValidateHeader As System.Windows.Forms.Label
    Friend WithEvents lblValidateNote As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportDataSelectedProduct))
        Me.grbSelectRegion = New System.Windows.Forms.GroupBox
        Me.chkSelectAllRegion = New System.Windows.Forms.CheckBox
        Me.lblSelectRegion = New System.Windows.Forms.Label
        Me.lvwExportRegion = New System.Windows.Forms.ListView
        Me.chdSelectRegion = New System.Windows.Forms.ColumnHeader
        Me.chdRegionName = New System.Windows.Forms.ColumnHeader
        Me.chdShopInRegion = New System.Windows.Forms.ColumnHeader
        Me.grbSelectExportProductData = New System.Windows.Forms.GroupBox
        Me.xcmdDeleteAllExportProductData = New MyXPButton.MyXPButton
        Me.xcmdSelectAllExportProductData = New MyXPButton.MyXPButton
        Me.xcmdDeleteExportProductData = New MyXPButton.MyXPButton
        Me.xcmdSelectExportProductData = New MyXPButton.MyXPButton
        Me.cboExportProductDept = New System.Windows.Forms.ComboBox
        Me.lblProductDept = New System.Windows.Forms.Label
        Me.cboExportProductGroup = New System.Windows.Forms.ComboBox
        Me.lblExportProductGroup = New System.Windows.Forms.Label
        Me.lblExportProductData = New System.Windows.Forms.Label
        Me.lvwExportProductData = New System.Windows.Forms.ListView
        Me.chdExportProductNo = New System.Windows.Forms.ColumnHeader
        Me.chdExportProductCode = New System.Windows.Forms.ColumnHeader
        Me.chdExportProductName = New System.Windows.Forms.ColumnHeader
        Me.cboSelectExportProductLevel = New System.Windows.Forms.ComboBox
        Me.lblExportProductLevel = New System.Windows.Forms.Label
        Me.lvwProductData = New System.Windows.Forms.ListView
        Me.chdProductNo = New System.Windows.Forms.ColumnHeader
        Me.chdProductCode = New System.Windows.Forms.ColumnHeader
        Me.chdProductName = New System.Windows.Forms.ColumnHeader
        Me.xcmdExportPrevious = New MyXPButton.MyXPButton
        Me.xcmdExportNext = New MyXPButton.MyXPButton
        Me.xcmdExportData = New MyXPButton.MyXPButton
        Me.grbExportSummary = New System.Windows.Forms.GroupBox
        Me.lvwExportProductSummary = New System.Windows.Forms.ListView
        Me.chdExportSummaryProductNo = New System.Windows.Forms.ColumnHeader
        Me.chdExportSummaryProductCode = New System.Windows.Forms.ColumnHeader
        Me.chdExportSummaryProductName = New System.Windows.Forms.ColumnHeader
        Me.lblExportSummary = New System.Windows.Forms.Label
        Me.lblExportProductSummary = New System.Windows.Forms.Label
        Me.lblExportRegionSummary = New System.Windows.Forms.Label
        Me.lvwExportRegionSummary = New System.Windows.Forms.ListView
        Me.chdExportRegionSummary = New System.Windows.Forms.ColumnHeader
        Me.chdExportSummaryRegionName = New System.Windows.Forms.ColumnHeader
        Me.grbExportValidateProduct = New System.Windows.Forms.GroupBox
        Me.lblValidateHeader = New System.Windows.Forms.Label
        Me.cboValidateProductLevel = New System.Windows.Forms.ComboBox
        Me.lblValidateProductLevel = New System.Windows.Forms.Label
        Me.lvwValidateExportProductData = New System.Windows.Forms.ListView
        Me.chdValidateNo = New System.Windows.Forms.ColumnHeader
        Me.chdValidateShopName = New System.Windows.Forms.ColumnHeader
        Me.chdValidateProductCode = New System.Windows.Forms.ColumnHeader
        Me.chdValidateProductName = New System.Windows.Forms.ColumnHeader
        Me.chdValidateProductNote = New System.Windows.Forms.ColumnHeader
        Me.lblValidateNote = New System.Windows.Forms.Label
        Me.xcmdCancel = New MyXPButton.MyXPButton
        Me.pnlTransferDataProgress = New System.Windows.Forms.Panel
        Me.pgbDataProgress = New System.Windows.Forms.ProgressBar
        Me.lblDataProgress = New System.Windows.Forms.Label
        Me.xcmdValidateExportProduct = New MyXPButton.MyXPButton
        Me.grbSelectRegion.SuspendLayout()
        Me.grbSelectExportProductData.SuspendLayout()
        Me.grbExportSummary.SuspendLayout()
        Me.grbExportValidateProduct.SuspendLayout()
        Me.pnlTransferDataProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbSelectRegion
        '
        Me.grbSelectRegion.Controls.Add(Me.chkSelectAllRegion)
        Me.grbSelectRegion.Controls.Add(Me.lblSelectRegion)
        Me.grbSelectRegion.Controls.Add(Me.lvwExportRegion)
        Me.grbSelectRegion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbSelectRegion.Location = New System.Drawing.Point(8, 8)
        Me.grbSelectRegion.Name = "grbSelectRegion"
        Me.grbSelectRegion.Size = New System.Drawing.Size(936, 504)
        Me.grbSelectRegion.TabIndex = 10
        Me.grbSelectRegion.TabStop = False
        '
        'chkSelectAllRegion
        '
        Me.chkSelectAllRegion.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.chkSelectAllRegion.ForeColor = System.Drawing.Color.Navy
        Me.chkSelectAllRegion.Location = New System.Drawing.Point(16, 40)
        Me.chkSelectAllRegion.Name = "chkSelectAllRegion"
        Me.chkSelectAllRegion.Size = New System.Drawing.Size(168, 32)
        Me.chkSelectAllRegion.TabIndex = 0
        Me.chkSelectAllRegion.Text = "เลือกทั้งหมด"
        '
        'lblSelectRegion
        '
        Me.lblSelectRegion.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblSelectRegion.ForeColor = System.Drawing.Color.Navy
        Me.lblSelectRegion.Location = New System.Drawing.Point(16, 16)
        Me.lblSelectRegion.Name = "lblSelectRegion"
        Me.lblSelectRegion.Size = New System.Drawing.Size(280, 24)
        Me.lblSelectRegion.TabIndex = 1
        Me.lblSelectRegion.Text = "เลือก Region ที่ต้องการส่งข้อมูล"
        '
        'lvwExportRegion
        '
        Me.lvwExportRegion.CheckBoxes = True
        Me.lvwExportRegion.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdSelectRegion, Me.chdRegionName, Me.chdShopInRegion})
        Me.lvwExportRegion.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportRegion.GridLines = True
        Me.lvwExportRegion.Location = New System.Drawing.Point(16, 72)
        Me.lvwExportRegion.Name = "lvwExportRegion"
        Me.lvwExportRegion.Size = New System.Drawing.Size(888, 408)
        Me.lvwExportRegion.TabIndex = 1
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
        Me.chdRegionName.Text = "ชื่อ Region"
        Me.chdRegionName.Width = 272
        '
        'chdShopInRegion
        '
        Me.chdShopInRegion.Text = "ร้านใน Region"
        Me.chdShopInRegion.Width = 507
        '
        'grbSelectExportProductData
        '
        Me.grbSelectExportProductData.Controls.Add(Me.xcmdDeleteAllExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.xcmdSelectAllExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.xcmdDeleteExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.xcmdSelectExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.cboExportProductDept)
        Me.grbSelectExportProductData.Controls.Add(Me.lblProductDept)
        Me.grbSelectExportProductData.Controls.Add(Me.cboExportProductGroup)
        Me.grbSelectExportProductData.Controls.Add(Me.lblExportProductGroup)
        Me.grbSelectExportProductData.Controls.Add(Me.lblExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.lvwExportProductData)
        Me.grbSelectExportProductData.Controls.Add(Me.cboSelectExportProductLevel)
        Me.grbSelectExportProductData.Controls.Add(Me.lblExportProductLevel)
        Me.grbSelectExportProductData.Controls.Add(Me.lvwProductData)
        Me.grbSelectExportProductData.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbSelectExportProductData.Location = New System.Drawing.Point(8, 8)
        Me.grbSelectExportProductData.Name = "grbSelectExportProductData"
        Me.grbSelectExportProductData.Size = New System.Drawing.Size(936, 504)
        Me.grbSelectExportProductData.TabIndex = 0
        Me.grbSelectExportProductData.TabStop = False
        '
        'xcmdDeleteAllExportProductData
        '
        Me.xcmdDeleteAllExportProductData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdDeleteAllExportProductData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdDeleteAllExportProductData.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdDeleteAllExportProductData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdDeleteAllExportProductData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdDeleteAllExportProductData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdDeleteAllExportProductData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdDeleteAllExportProductData.Location = New System.Drawing.Point(416, 376)
        Me.xcmdDeleteAllExportProductData.Name = "xcmdDeleteAllExportProductData"
        Me.xcmdDeleteAllExportProductData.Size = New System.Drawing.Size(96, 40)
        Me.xcmdDeleteAllExportProductData.TabIndex = 7
        Me.xcmdDeleteAllExportProductData.Text = "Delete All"
        '
        'xcmdSelectAllExportProductData
        '
        Me.xcmdSelectAllExportProductData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectAllExportProductData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectAllExportProductData.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdSelectAllExportProductData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdSelectAllExportProductData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdSelectAllExportProductData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectAllExportProductData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectAllExportProductData.Location = New System.Drawing.Point(416, 144)
        Me.xcmdSelectAllExportProductData.Name = "xcmdSelectAllExportProductData"
        Me.xcmdSelectAllExportProductData.Size = New System.Drawing.Size(96, 40)
        Me.xcmdSelectAllExportProductData.TabIndex = 4
        Me.xcmdSelectAllExportProductData.Text = "All >>"
        '
        'xcmdDeleteExportProductData
        '
        Me.xcmdDeleteExportProductData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdDeleteExportProductData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdDeleteExportProductData.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdDeleteExportProductData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdDeleteExportProductData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdDeleteExportProductData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdDeleteExportProductData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdDeleteExportProductData.Location = New System.Drawing.Point(416, 304)
        Me.xcmdDeleteExportProductData.Name = "xcmdDeleteExportProductData"
        Me.xcmdDeleteExportProductData.Size = New System.Drawing.Size(96, 40)
        Me.xcmdDeleteExportProductData.TabIndex = 6
        Me.xcmdDeleteExportProductData.Text = "Delete"
        '
        'xcmdSelectExportProductData
        '
        Me.xcmdSelectExportProductData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectExportProductData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectExportProductData.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdSelectExportProductData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdSelectExportProductData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdSelectExportProductData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectExportProductData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectExportProductData.Location = New System.Drawing.Point(416, 224)
        Me.xcmdSelectExportProductData.Name = "xcmdSelectExportProductData"
        Me.xcmdSelectExportProductData.Size = New System.Drawing.Size(96, 40)
        Me.xcmdSelectExportProductData.TabIndex = 5
        Me.xcmdSelectExportProductData.Text = ">>"
        '
        'cboExportProductDept
        '
        Me.cboExportProductDept.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExportProductDept.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboExportProductDept.Location = New System.Drawing.Point(120, 80)
        Me.cboExportProductDept.Name = "cboExportProductDept"
        Me.cboExportProductDept.Size = New System.Drawing.Size(288, 24)
        Me.cboExportProductDept.TabIndex = 2
        '
        'lblProductDept
        '
        Me.lblProductDept.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblProductDept.ForeColor = System.Drawing.Color.Navy
        Me.lblProductDept.Location = New System.Drawing.Point(8, 80)
        Me.lblProductDept.Name = "lblProductDept"
        Me.lblProductDept.Size = New System.Drawing.Size(112, 24)
        Me.lblProductDept.TabIndex = 8
        Me.lblProductDept.Text = "หมวดสินค้า"
        '
        'cboExportProductGroup
        '
        Me.cboExportProductGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExportProductGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboExportProductGroup.Location = New System.Drawing.Point(120, 48)
        Me.cboExportProductGroup.Name = "cboExportProductGroup"
        Me.cboExportProductGroup.Size = New System.Drawing.Size(288, 24)
        Me.cboExportProductGroup.TabIndex = 1
        '
        'lblExportProductGroup
        '
        Me.lblExportProductGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportProductGroup.ForeColor = System.Drawing.Color.Navy
        Me.lblExportProductGroup.Location = New System.Drawing.Point(8, 48)
        Me.lblExportProductGroup.Name = "lblExportProductGroup"
        Me.lblExportProductGroup.Size = New System.Drawing.Size(112, 24)
        Me.lblExportProductGroup.TabIndex = 6
        Me.lblExportProductGroup.Text = "กลุ่มสินค้า"
        '
        'lblExportProductData
        '
        Me.lblExportProductData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportProductData.ForeColor = System.Drawing.Color.Navy
        Me.lblExportProductData.Location = New System.Drawing.Point(528, 24)
        Me.lblExportProductData.Name = "lblExportProductData"
        Me.lblExportProductData.Size = New System.Drawing.Size(256, 24)
        Me.lblExportProductData.TabIndex = 5
        Me.lblExportProductData.Text = "ข้อมูลสินค้าที่ต้องการส่ง"
        '
        'lvwExportProductData
        '
        Me.lvwExportProductData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExportProductNo, Me.chdExportProductCode, Me.chdExportProductName})
        Me.lvwExportProductData.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportProductData.FullRowSelect = True
        Me.lvwExportProductData.GridLines = True
        Me.lvwExportProductData.Location = New System.Drawing.Point(520, 48)
        Me.lvwExportProductData.Name = "lvwExportProductData"
        Me.lvwExportProductData.Size = New System.Drawing.Size(400, 440)
        Me.lvwExportProductData.TabIndex = 8
        Me.lvwExportProductData.UseCompatibleStateImageBehavior = False
        Me.lvwExportProductData.View = System.Windows.Forms.View.Details
        '
        'chdExportProductNo
        '
        Me.chdExportProductNo.Text = ""
        Me.chdExportProductNo.Width = 35
        '
        'chdExportProductCode
        '
        Me.chdExportProductCode.Text = "รหัสสินค้า"
        Me.chdExportProductCode.Width = 115
        '
        'chdExportProductName
        '
        Me.chdExportProductName.Text = "ชื่อสินค้า"
        Me.chdExportProductName.Width = 215
        '
        'cboSelectExportProductLevel
        '
        Me.cboSelectExportProductLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectExportProductLevel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboSelectExportProductLevel.Location = New System.Drawing.Point(120, 16)
        Me.cboSelectExportProductLevel.Name = "cboSelectExportProductLevel"
        Me.cboSelectExportProductLevel.Size = New System.Drawing.Size(288, 24)
        Me.cboSelectExportProductLevel.TabIndex = 0
        '
        'lblExportProductLevel
        '
        Me.lblExportProductLevel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportProductLevel.ForeColor = System.Drawing.Color.Navy
        Me.lblExportProductLevel.Location = New System.Drawing.Point(8, 16)
        Me.lblExportProductLevel.Name = "lblExportProductLevel"
        Me.lblExportProductLevel.Size = New System.Drawing.Size(112, 24)
        Me.lblExportProductLevel.TabIndex = 2
        Me.lblExportProductLevel.Text = "ร้านต้นแบบ"
        '
        'lvwProductData
        '
        Me.lvwProductData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdProductNo, Me.chdProductCode, Me.chdProductName})
        Me.lvwProductData.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwProductData.FullRowSelect = True
        Me.lvwProductData.GridLines = True
        Me.lvwProductData.Location = New System.Drawing.Point(8, 112)
        Me.lvwProductData.Name = "lvwProductData"
        Me.lvwProductData.Size = New System.Drawing.Size(400, 376)
        Me.lvwProductData.TabIndex = 3
        Me.lvwProductData.UseCompatibleStateImageBehavior = False
        Me.lvwProductData.View = System.Windows.Forms.View.Details
        '
        'chdProductNo
        '
        Me.chdProductNo.Text = ""
        Me.chdProductNo.Width = 35
        '
        'chdProductCode
        '
        Me.chdProductCode.Text = "รหัสสินค้า"
        Me.chdProductCode.Width = 115
        '
        'chdProductName
        '
        Me.chdProductName.Text = "ชื่อสินค้า"
        Me.chdProductName.Width = 215
        '
        'xcmdExportPrevious
        '
        Me.xcmdExportPrevious.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportPrevious.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportPrevious.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdExportPrevious.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdExportPrevious.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdExportPrevious.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportPrevious.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportPrevious.Location = New System.Drawing.Point(8, 520)
        Me.xcmdExportPrevious.Name = "xcmdExportPrevious"
        Me.xcmdExportPrevious.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportPrevious.TabIndex = 0
        Me.xcmdExportPrevious.Text = "<<"
        '
        'xcmdExportNext
        '
        Me.xcmdExportNext.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportNext.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportNext.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdExportNext.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdExportNext.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdExportNext.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportNext.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportNext.Location = New System.Drawing.Point(160, 520)
        Me.xcmdExportNext.Name = "xcmdExportNext"
        Me.xcmdExportNext.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportNext.TabIndex = 1
        Me.xcmdExportNext.Text = ">>"
        '
        'xcmdExportData
        '
        Me.xcmdExportData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportData.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdExportData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdExportData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportData.Image = CType(resources.GetObject("xcmdExportData.Image"), System.Drawing.Image)
        Me.xcmdExportData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdExportData.Location = New System.Drawing.Point(160, 520)
        Me.xcmdExportData.Name = "xcmdExportData"
        Me.xcmdExportData.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportData.TabIndex = 2
        Me.xcmdExportData.Text = "Export Data"
        '
        'grbExportSummary
        '
        Me.grbExportSummary.Controls.Add(Me.lvwExportProductSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportProductSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportRegionSummary)
        Me.grbExportSummary.Controls.Add(Me.lvwExportRegionSummary)
        Me.grbExportSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportSummary.Location = New System.Drawing.Point(8, 8)
        Me.grbExportSummary.Name = "grbExportSummary"
        Me.grbExportSummary.Size = New System.Drawing.Size(936, 504)
        Me.grbExportSummary.TabIndex = 16
        Me.grbExportSummary.TabStop = False
        '
        'lvwExportProductSummary
        '
        Me.lvwExportProductSummary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExportSummaryProductNo, Me.chdExportSummaryProductCode, Me.chdExportSummaryProductName})
        Me.lvwExportProductSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportProductSummary.GridLines = True
        Me.lvwExportProductSummary.Location = New System.Drawing.Point(416, 64)
        Me.lvwExportProductSummary.Name = "lvwExportProductSummary"
        Me.lvwExportProductSummary.Size = New System.Drawing.Size(400, 432)
        Me.lvwExportProductSummary.TabIndex = 31
        Me.lvwExportProductSummary.UseCompatibleStateImageBehavior = False
        Me.lvwExportProductSummary.View = System.Windows.Forms.View.Details
        '
        'chdExportSummaryProductNo
        '
        Me.chdExportSummaryProductNo.Text = ""
        Me.chdExportSummaryProductNo.Width = 35
        '
        'chdExportSummaryProductCode
        '
        Me.chdExportSummaryProductCode.Text = "รหัสสินค้า"
        Me.chdExportSummaryProductCode.Width = 115
        '
        'chdExportSummaryProductName
        '
        Me.chdExportSummaryProductName.Text = "ชื่อสินค้า"
        Me.chdExportSummaryProductName.Width = 215
        '
        'lblExportSummary
        '
        Me.lblExportSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportSummary.Location = New System.Drawing.Point(16, 16)
        Me.lblExportSummary.Name = "lblExportSummary"
        Me.lblExportSummary.Size = New System.Drawing.Size(280, 24)
        Me.lblExportSummary.TabIndex = 30
        Me.lblExportSummary.Text = "สรุปการส่งข้อมูลสินค้า"
        '
        'lblExportProductSummary
        '
        Me.lblExportProductSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportProductSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportProductSummary.Location = New System.Drawing.Point(416, 40)
        Me.lblExportProductSummary.Name = "lblExportProductSummary"
        Me.lblExportProductSummary.Size = New System.Drawing.Size(144, 24)
        Me.lblExportProductSummary.TabIndex = 5
        Me.lblExportProductSummary.Text = "ข้อมูลสินค้าที่เลือก"
        '
        'lblExportRegionSummary
        '
        Me.lblExportRegionSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportRegionSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportRegionSummary.Location = New System.Drawing.Point(16, 40)
        Me.lblExportRegionSummary.Name = "lblExportRegionSummary"
        Me.lblExportRegionSummary.Size = New System.Drawing.Size(144, 24)
        Me.lblExportRegionSummary.TabIndex = 4
        Me.lblExportRegionSummary.Text = "Region ที่เลือก"
        '
        'lvwExportRegionSummary
        '
        Me.lvwExportRegionSummary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExportRegionSummary, Me.chdExportSummaryRegionName})
        Me.lvwExportRegionSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportRegionSummary.GridLines = True
        Me.lvwExportRegionSummary.Location = New System.Drawing.Point(8, 64)
        Me.lvwExportRegionSummary.Name = "lvwExportRegionSummary"
        Me.lvwExportRegionSummary.Size = New System.Drawing.Size(376, 432)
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
        Me.chdExportSummaryRegionName.Text = "ชื่อ Region"
        Me.chdExportSummaryRegionName.Width = 323
        '
        'grbExportValidateProduct
        '
        Me.grbExportValidateProduct.Controls.Add(Me.lblValidateHeader)
        Me.grbExportValidateProduct.Controls.Add(Me.cboValidateProductLevel)
        Me.grbExportValidateProduct.Controls.Add(Me.lblValidateProductLevel)
        Me.grbExportValidateProduct.Controls.Add(Me.lvwValidateExportProductData)
        Me.grbExportValidateProduct.Controls.Add(Me.lblValidateNote)
        Me.grbExportValidateProduct.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportValidateProduct.Location = New System.Drawing.Point(8, 8)
        Me.grbExportValidateProduct.Name = "grbExportValidateProduct"
        Me.grbExportValidateProduct.Size = New System.Drawing.Size(936, 504)
        Me.grbExportValidateProduct.TabIndex = 17
        Me.grbExportValidateProduct.TabStop = False
        '
        'lblValidateHeader
        '
        Me.lblValidateHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblValidateHeader.ForeColor = System.Drawing.Color.Navy
        Me.lblValidateHeader.Location = New System.Drawing.Point(16, 16)
        Me.lblValidateHeader.Name = "lblValidateHeader"
        Me.lblValidateHeader.Size = New System.Drawing.Size(400, 24)
        Me.lblValidateHeader.TabIndex = 35
        Me.lblValidateHeader.Text = "ปัญหาในการ Export สินค้าที่เลือก"
        '
        'cboValidateProductLevel
        '
        Me.cboValidateProductLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboValidateProductLevel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboValidateProductLevel.Location = New System.Drawing.Point(128, 40)
        Me.cboValidateProductLevel.Name = "cboValidateProductLevel"
        Me.cboValidateProductLevel.Size = New System.Drawing.Size(288, 26)
        Me.cboValidateProductLevel.TabIndex = 0
        '
        'lblValidateProductLevel
        '
        Me.lblValidateProductLevel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblValidateProductLevel.ForeColor = System.Drawing.Color.Navy
        Me.lblValidateProductLevel.Location = New System.Drawing.Point(16, 40)
        Me.lblValidateProductLevel.Name = "lblValidateProductLevel"
        Me.lblValidateProductLevel.Size = New System.Drawing.Size(112, 24)
        Me.lblValidateProductLevel.TabIndex = 34
        Me.lblValidateProductLevel.Text = "ร้านที่เลือก"
        '
        'lvwValidateExportProductData
        '
        Me.lvwValidateExportProductData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdValidateNo, Me.chdValidateShopName, Me.chdValidateProductCode, Me.chdValidateProductName, Me.chdValidateProductNote})
        Me.lvwValidateExportProductData.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwValidateExportProductData.GridLines = True
        Me.lvwValidateExportProductData.Location = New System.Drawing.Point(16, 72)
        Me.lvwValidateExportProductData.Name = "lvwValidateExportProductData"
        Me.lvwValidateExportProductData.Size = New System.Drawing.Size(904, 392)
        Me.lvwValidateExportProductData.TabIndex = 1
        Me.lvwValidateExportProductData.UseCompatibleStateImageBehavior = False
        Me.lvwValidateExportProductData.View = System.Windows.Forms.View.Details
        '
        'chdValidateNo
        '
        Me.chdValidateNo.Text = ""
        Me.chdValidateNo.Width = 35
        '
        'chdValidateShopName
        '
        Me.chdValidateShopName.Text = "ร้าน"
        Me.chdValidateShopName.Width = 175
        '
        'chdValidateProductCode
        '
        Me.chdValidateProductCode.Text = "รหัสสินค้า"
        Me.chdValidateProductCode.Width = 115
        '
        'chdValidateProductName
        '
        Me.chdValidateProductName.Text = "ชื่อสินค้า"
        Me.chdValidateProductName.Width = 215
        '
        'chdValidateProductNote
        '
        Me.chdValidateProductNote.Text = "หมายเหตุ"
        Me.chdValidateProductNote.Width = 335
        '
        'lblValidateNote
        '
        Me.lblValidateNote.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblValidateNote.ForeColor = System.Drawing.Color.Navy
        Me.lblValidateNote.Location = New System.Drawing.Point(16, 472)
        Me.lblValidateNote.Name = "lblValidateNote"
        Me.lblValidateNote.Size = New System.Drawing.Size(608, 24)
        Me.lblValidateNote.TabIndex = 36
        Me.lblValidateNote.Text = "*** โปรแกรมจะไม่อนุญาตให้ export ข้อมูลจนกว่าจะทำการแก้ไขปัญาที่แสดงใน list หมด"
        '
        'xcmdCancel
        '
        Me.xcmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdCancel.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdCancel.ForeColor = System.Drawing.Color.Navy
        Me.xcmdCancel.Image = CType(resources.GetObject("xcmdCancel.Image"), System.Drawing.Image)
        Me.xcmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdCancel.Location = New System.Drawing.Point(805, 520)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(131, 49)
        Me.xcmdCancel.TabIndex = 4
        Me.xcmdCancel.Text = "Cancel"
        '
        'pnlTransferDataProgress
        '
        Me.pnlTransferDataProgress.Controls.Add(Me.pgbDataProgress)
        Me.pnlTransferDataProgress.Controls.Add(Me.lblDataProgress)
        Me.pnlTransferDataProgress.Location = New System.Drawing.Point(225, 196)
        Me.pnlTransferDataProgress.Name = "pnlTransferDataProgress"
        Me.pnlTransferDataProgress.Size = New System.Drawing.Size(520, 104)
        Me.pnlTransferDataProgress.TabIndex = 19
        Me.pnlTransferDataProgress.Visible = False
        '
        'pgbDataProgress
        '
        Me.pgbDataProgress.Location = New System.Drawing.Point(40, 56)
        Me.pgbDataProgress.Name = "pgbDataProgress"
        Me.pgbDataProgress.Size = New System.Drawing.Size(440, 24)
        Me.pgbDataProgress.TabIndex = 3
        '
        'lblDataProgress
        '
        Me.lblDataProgress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblDataProgress.ForeColor = System.Drawing.Color.Navy
        Me.lblDataProgress.Location = New System.Drawing.Point(48, 16)
        Me.lblDataProgress.Name = "lblDataProgress"
        Me.lblDataProgress.Size = New System.Drawing.Size(432, 40)
        Me.lblDataProgress.TabIndex = 2
        '
        'xcmdValidateExportProduct
        '
        Me.xcmdValidateExportProduct.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdValidateExportProduct.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdValidateExportProduct.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdValidateExportProduct.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdValidateExportProduct.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdValidateExportProduct.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdValidateExportProduct.ForeColor = System.Drawing.Color.Navy
        Me.xcmdValidateExportProduct.Image = CType(resources.GetObject("xcmdValidateExportProduct.Image"), System.Drawing.Image)
        Me.xcmdValidateExportProduct.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdValidateExportProduct.Location = New System.Drawing.Point(160, 520)
        Me.xcmdValidateExportProduct.Name = "xcmdValidateExportProduct"
        Me.xcmdValidateExportProduct.Size = New System.Drawing.Size(131, 49)
        Me.xcmdValidateExportProduct.TabIndex = 3
        Me.xcmdValidateExportProduct.Text = "Validate"
        '
        'frmExportDataSelectedProduct
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(954, 581)
        Me.Controls.Add(Me.xcmdCancel)
        Me.Controls.Add(Me.xcmdExportPrevious)
        Me.Controls.Add(Me.xcmdExportData)
        Me.Controls.Add(Me.xcmdExportNext)
        Me.Controls.Add(Me.xcmdValidateExportProduct)
        Me.Controls.Add(Me.pnlTransferDataProgress)
        Me.Controls.Add(Me.grbSelectExportProductData)
        Me.Controls.Add(Me.grbSelectRegion)
        Me.Controls.Add(Me.grbExportValidateProduct)
        Me.Controls.Add(Me.grbExportSummary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportDataSelectedProduct"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Product Data Wizzard"
        Me.grbSelectRegion.ResumeLayout(False)
        Me.grbSelectExportProductData.ResumeLayout(False)
        Me.grbExportSummary.ResumeLayout(False)
        Me.grbExportValidateProduct.ResumeLayout(False)
        Me.pnlTransferDataProgress.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
