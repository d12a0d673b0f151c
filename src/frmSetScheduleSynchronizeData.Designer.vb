Partial Class frmSetScheduleSynchronizeData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents lblSelectExportData As System.Windows.Forms.Label
    Friend WithEvents lblExportData As System.Windows.Forms.Label
    Friend WithEvents lstSelectExportData As System.Windows.Forms.ListBox
    Friend WithEvents lstExportData As System.Windows.Forms.ListBox
    Friend WithEvents lblExportDataDescription As System.Windows.Forms.Label
    Friend WithEvents grbExportDataDescription As System.Windows.Forms.GroupBox
    Friend WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents xcmdOk As MyXPButton.MyXPButton
    Friend WithEvents xcmdApplySetting As MyXPButton.MyXPButton
    Friend WithEvents tbpExportData As System.Windows.Forms.TabPage
    Friend WithEvents tbpTransferToBranch As System.Windows.Forms.TabPage
    Friend WithEvents tbcExportSchedule As System.Windows.Forms.TabControl
    Friend WithEvents grbExportDataSetting As System.Windows.Forms.GroupBox
    Friend WithEvents xcmdRemoveSelectExportDataAll As MyXPButton.MyXPButton
    Friend WithEvents xcmdRemoveSelectExportData As MyXPButton.MyXPButton
    Friend WithEvents xcmdSelectExportData As MyXPButton.MyXPButton
    Friend WithEvents xcmdSelectExportDataAll As MyXPButton.MyXPButton
    Friend WithEvents grbTransferDataSetting As System.Windows.Forms.GroupBox
    Friend WithEvents xcmdRemoveSelectTransferDataAll As MyXPButton.MyXPButton
    Friend WithEvents xcmdRemoveSelectTransferData As MyXPButton.MyXPButton
    Friend WithEvents xcmdSelectTransferData As MyXPButton.MyXPButton
    Friend WithEvents xcmdSelectTransferDataAll As MyXPButton.MyXPButton
    Friend WithEvents grbTransferDataDescription As System.Windows.Forms.GroupBox
    Friend WithEvents lblTransferDataDescription As System.Windows.Forms.Label
    Friend WithEvents lblSelectTransferData As System.Windows.Forms.Label
    Friend WithEvents lblTransferData As System.Windows.Forms.Label
    Friend WithEvents lstSelectTransferData As System.Windows.Forms.ListBox
    Friend WithEvents lstTransferData As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetScheduleSynchronizeData))
        Me.lblExportDataDescription = New System.Windows.Forms.Label
        Me.grbExportDataSetting = New System.Windows.Forms.GroupBox
        Me.xcmdRemoveSelectExportDataAll = New MyXPButton.MyXPButton
        Me.xcmdRemoveSelectExportData = New MyXPButton.MyXPButton
        Me.xcmdSelectExportData = New MyXPButton.MyXPButton
        Me.xcmdSelectExportDataAll = New MyXPButton.MyXPButton
        Me.grbExportDataDescription = New System.Windows.Forms.GroupBox
        Me.lblSelectExportData = New System.Windows.Forms.Label
        Me.lblExportData = New System.Windows.Forms.Label
        Me.lstSelectExportData = New System.Windows.Forms.ListBox
        Me.lstExportData = New System.Windows.Forms.ListBox
        Me.xcmdCancel = New MyXPButton.MyXPButton
        Me.xcmdApplySetting = New MyXPButton.MyXPButton
        Me.xcmdOk = New MyXPButton.MyXPButton
        Me.tbpExportData = New System.Windows.Forms.TabPage
        Me.tbpTransferToBranch = New System.Windows.Forms.TabPage
        Me.grbTransferDataSetting = New System.Windows.Forms.GroupBox
        Me.xcmdRemoveSelectTransferDataAll = New MyXPButton.MyXPButton
        Me.xcmdRemoveSelectTransferData = New MyXPButton.MyXPButton
        Me.xcmdSelectTransferData = New MyXPButton.MyXPButton
        Me.xcmdSelectTransferDataAll = New MyXPButton.MyXPButton
        Me.grbTransferDataDescription = New System.Windows.Forms.GroupBox
        Me.lblTransferDataDescription = New System.Windows.Forms.Label
        Me.lblSelectTransferData = New System.Windows.Forms.Label
        Me.lblTransferData = New System.Windows.Forms.Label
        Me.lstSelectTransferData = New System.Windows.Forms.ListBox
        Me.lstTransferData = New System.Windows.Forms.ListBox
        Me.tbcExportSchedule = New System.Windows.Forms.TabControl
        Me.grbExportDataSetting.SuspendLayout()
        Me.grbExportDataDescription.SuspendLayout()
        Me.tbpExportData.SuspendLayout()
        Me.tbpTransferToBranch.SuspendLayout()
        Me.grbTransferDataSetting.SuspendLayout()
        Me.grbTransferDataDescription.SuspendLayout()
        Me.tbcExportSchedule.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExportDataDescription
        '
        Me.lblExportDataDescription.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportDataDescription.ForeColor = System.Drawing.Color.Navy
        Me.lblExportDataDescription.Location = New System.Drawing.Point(16, 24)
        Me.lblExportDataDescription.Name = "lblExportDataDescription"
        Me.lblExportDataDescription.Size = New System.Drawing.Size(560, 40)
        Me.lblExportDataDescription.TabIndex = 6
        '
        'grbExportDataSetting
        '
        Me.grbExportDataSetting.BackColor = System.Drawing.Color.Lavender
        Me.grbExportDataSetting.Controls.Add(Me.xcmdRemoveSelectExportDataAll)
        Me.grbExportDataSetting.Controls.Add(Me.xcmdRemoveSelectExportData)
        Me.grbExportDataSetting.Controls.Add(Me.xcmdSelectExportData)
        Me.grbExportDataSetting.Controls.Add(Me.xcmdSelectExportDataAll)
        Me.grbExportDataSetting.Controls.Add(Me.grbExportDataDescription)
        Me.grbExportDataSetting.Controls.Add(Me.lblSelectExportData)
        Me.grbExportDataSetting.Controls.Add(Me.lblExportData)
        Me.grbExportDataSetting.Controls.Add(Me.lstSelectExportData)
        Me.grbExportDataSetting.Controls.Add(Me.lstExportData)
        Me.grbExportDataSetting.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportDataSetting.Location = New System.Drawing.Point(8, 8)
        Me.grbExportDataSetting.Name = "grbExportDataSetting"
        Me.grbExportDataSetting.Size = New System.Drawing.Size(600, 304)
        Me.grbExportDataSetting.TabIndex = 0
        Me.grbExportDataSetting.TabStop = False
        Me.grbExportDataSetting.Text = "Export Data"
        '
        'xcmdRemoveSelectExportDataAll
        '
        Me.xcmdRemoveSelectExportDataAll.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveSelectExportDataAll.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveSelectExportDataAll.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdRemoveSelectExportDataAll.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdRemoveSelectExportDataAll.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdRemoveSelectExportDataAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdRemoveSelectExportDataAll.ForeColor = System.Drawing.Color.Navy
        Me.xcmdRemoveSelectExportDataAll.Location = New System.Drawing.Point(264, 176)
        Me.xcmdRemoveSelectExportDataAll.Name = "xcmdRemoveSelectExportDataAll"
        Me.xcmdRemoveSelectExportDataAll.Size = New System.Drawing.Size(64, 32)
        Me.xcmdRemoveSelectExportDataAll.TabIndex = 5
        Me.xcmdRemoveSelectExportDataAll.Text = "<<"
        '
        'xcmdRemoveSelectExportData
        '
        Me.xcmdRemoveSelectExportData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveSelectExportData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveSelectExportData.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdRemoveSelectExportData.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdRemoveSelectExportData.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdRemoveSelectExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdRemoveSelectExportData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdRemoveSelectExportData.Location = New System.Drawing.Point(264, 136)
        Me.xcmdRemoveSelectExportData.Name = "xcmdRemoveSelectExportData"
        Me.xcmdRemoveSelectExportData.Size = New System.Drawing.Size(64, 32)
        Me.xcmdRemoveSelectExportData.TabIndex = 4
        Me.xcmdRemoveSelectExportData.Text = "<"
        '
        'xcmdSelectExportData
        '
        Me.xcmdSelectExportData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectExportData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectExportData.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdSelectExportData.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSelectExportData.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdSelectExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectExportData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectExportData.Location = New System.Drawing.Point(264, 96)
        Me.xcmdSelectExportData.Name = "xcmdSelectExportData"
        Me.xcmdSelectExportData.Size = New System.Drawing.Size(64, 32)
        Me.xcmdSelectExportData.TabIndex = 3
        Me.xcmdSelectExportData.Text = ">"
        '
        'xcmdSelectExportDataAll
        '
        Me.xcmdSelectExportDataAll.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectExportDataAll.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectExportDataAll.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdSelectExportDataAll.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSelectExportDataAll.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdSelectExportDataAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectExportDataAll.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectExportDataAll.Location = New System.Drawing.Point(264, 56)
        Me.xcmdSelectExportDataAll.Name = "xcmdSelectExportDataAll"
        Me.xcmdSelectExportDataAll.Size = New System.Drawing.Size(64, 32)
        Me.xcmdSelectExportDataAll.TabIndex = 2
        Me.xcmdSelectExportDataAll.Text = ">>"
        '
        'grbExportDataDescription
        '
        Me.grbExportDataDescription.Controls.Add(Me.lblExportDataDescription)
        Me.grbExportDataDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportDataDescription.Location = New System.Drawing.Point(8, 224)
        Me.grbExportDataDescription.Name = "grbExportDataDescription"
        Me.grbExportDataDescription.Size = New System.Drawing.Size(584, 72)
        Me.grbExportDataDescription.TabIndex = 8
        Me.grbExportDataDescription.TabStop = False
        Me.grbExportDataDescription.Text = "Descripttion"
        '
        'lblSelectExportData
        '
        Me.lblSelectExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblSelectExportData.ForeColor = System.Drawing.Color.Navy
        Me.lblSelectExportData.Location = New System.Drawing.Point(344, 24)
        Me.lblSelectExportData.Name = "lblSelectExportData"
        Me.lblSelectExportData.Size = New System.Drawing.Size(216, 24)
        Me.lblSelectExportData.TabIndex = 7
        Me.lblSelectExportData.Text = "Select Data to be exported"
        '
        'lblExportData
        '
        Me.lblExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportData.ForeColor = System.Drawing.Color.Navy
        Me.lblExportData.Location = New System.Drawing.Point(16, 24)
        Me.lblExportData.Name = "lblExportData"
        Me.lblExportData.Size = New System.Drawing.Size(232, 24)
        Me.lblExportData.TabIndex = 6
        Me.lblExportData.Text = "Data that can export"
        '
        'lstSelectExportData
        '
        Me.lstSelectExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstSelectExportData.ItemHeight = 16
        Me.lstSelectExportData.Location = New System.Drawing.Point(344, 48)
        Me.lstSelectExportData.Name = "lstSelectExportData"
        Me.lstSelectExportData.Size = New System.Drawing.Size(240, 164)
        Me.lstSelectExportData.TabIndex = 1
        '
        'lstExportData
        '
        Me.lstExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstExportData.ItemHeight = 16
        Me.lstExportData.Location = New System.Drawing.Point(16, 48)
        Me.lstExportData.Name = "lstExportData"
        Me.lstExportData.Size = New System.Drawing.Size(240, 164)
        Me.lstExportData.TabIndex = 0
        '
        'xcmdCancel
        '
        Me.xcmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdCancel.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdCancel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdCancel.ForeColor = System.Drawing.Color.Navy
        Me.xcmdCancel.Image = CType(resources.GetObject("xcmdCancel.Image"), System.Drawing.Image)
        Me.xcmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdCancel.Location = New System.Drawing.Point(247, 377)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(134, 48)
        Me.xcmdCancel.TabIndex = 3
        Me.xcmdCancel.Text = "Cancel"
        '
        'xcmdApplySetting
        '
        Me.xcmdApplySetting.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdApplySetting.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdApplySetting.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdApplySetting.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdApplySetting.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdApplySetting.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdApplySetting.ForeColor = System.Drawing.Color.Navy
        Me.xcmdApplySetting.Image = CType(resources.GetObject("xcmdApplySetting.Image"), System.Drawing.Image)
        Me.xcmdApplySetting.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdApplySetting.Location = New System.Drawing.Point(436, 377)
        Me.xcmdApplySetting.Name = "xcmdApplySetting"
        Me.xcmdApplySetting.Size = New System.Drawing.Size(134, 48)
        Me.xcmdApplySetting.TabIndex = 4
        Me.xcmdApplySetting.Text = "Apply"
        '
        'xcmdOk
        '
        Me.xcmdOk.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdOk.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdOk.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdOk.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdOk.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdOk.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdOk.ForeColor = System.Drawing.Color.Navy
        Me.xcmdOk.Image = CType(resources.GetObject("xcmdOk.Image"), System.Drawing.Image)
        Me.xcmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdOk.Location = New System.Drawing.Point(68, 377)
        Me.xcmdOk.Name = "xcmdOk"
        Me.xcmdOk.Size = New System.Drawing.Size(134, 48)
        Me.xcmdOk.TabIndex = 2
        Me.xcmdOk.Text = "Ok"
        '
        'tbpExportData
        '
        Me.tbpExportData.Controls.Add(Me.grbExportDataSetting)
        Me.tbpExportData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.tbpExportData.Location = New System.Drawing.Point(4, 22)
        Me.tbpExportData.Name = "tbpExportData"
        Me.tbpExportData.Size = New System.Drawing.Size(616, 326)
        Me.tbpExportData.TabIndex = 0
        Me.tbpExportData.Text = "การส่งข้อมูล - Export"
        '
        'tbpTransferToBranch
        '
        Me.tbpTransferToBranch.BackColor = System.Drawing.Color.Lavender
        Me.tbpTransferToBranch.Controls.Add(Me.grbTransferDataSetting)
        Me.tbpTransferToBranch.Location = New System.Drawing.Point(4, 22)
        Me.tbpTransferToBranch.Name = "tbpTransferToBranch"
        Me.tbpTransferToBranch.Size = New System.Drawing.Size(616, 326)
        Me.tbpTransferToBranch.TabIndex = 1
        Me.tbpTransferToBranch.Text = "การดึงข้อมูลจาก Branch"
        '
        'grbTransferDataSetting
        '
        Me.grbTransferDataSetting.Controls.Add(Me.xcmdRemoveSelectTransferDataAll)
        Me.grbTransferDataSetting.Controls.Add(Me.xcmdRemoveSelectTransferData)
        Me.grbTransferDataSetting.Controls.Add(Me.xcmdSelectTransferData)
        Me.grbTransferDataSetting.Controls.Add(Me.xcmdSelectTransferDataAll)
        Me.grbTransferDataSetting.Controls.Add(Me.grbTransferDataDescription)
        Me.grbTransferDataSetting.Controls.Add(Me.lblSelectTransferData)
        Me.grbTransferDataSetting.Controls.Add(Me.lblTransferData)
        Me.grbTransferDataSetting.Controls.Add(Me.lstSelectTransferData)
        Me.grbTransferDataSetting.Controls.Add(Me.lstTransferData)
        Me.grbTransferDataSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbTransferDataSetting.Location = New System.Drawing.Point(8, 8)
        Me.grbTransferDataSetting.Name = "grbTransferDataSetting"
        Me.grbTransferDataSetting.Size = New System.Drawing.Size(600, 304)
        Me.grbTransferDataSetting.TabIndex = 1
        Me.grbTransferDataSetting.TabStop = False
        Me.grbTransferDataSetting.Text = "Transfer Data"
        '
        'xcmdRemoveSelectTransferDataAll
        '
        Me.xcmdRemoveSelectTransferDataAll.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveSelectTransferDataAll.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveSelectTransferDataAll.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdRemoveSelectTransferDataAll.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdRemoveSelectTransferDataAll.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdRemoveSelectTransferDataAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdRemoveSelectTransferDataAll.ForeColor = System.Drawing.Color.Navy
        Me.xcmdRemoveSelectTransferDataAll.Location = New System.Drawing.Point(264, 176)
        Me.xcmdRemoveSelectTransferDataAll.Name = "xcmdRemoveSelectTransferDataAll"
        Me.xcmdRemoveSelectTransferDataAll.Size = New System.Drawing.Size(64, 32)
        Me.xcmdRemoveSelectTransferDataAll.TabIndex = 5
        Me.xcmdRemoveSelectTransferDataAll.Text = "<<"
        '
        'xcmdRemoveSelectTransferData
        '
        Me.xcmdRemoveSelectTransferData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveSelectTransferData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveSelectTransferData.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdRemoveSelectTransferData.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdRemoveSelectTransferData.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdRemoveSelectTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdRemoveSelectTransferData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdRemoveSelectTransferData.Location = New System.Drawing.Point(264, 136)
        Me.xcmdRemoveSelectTransferData.Name = "xcmdRemoveSelectTransferData"
        Me.xcmdRemoveSelectTransferData.Size = New System.Drawing.Size(64, 32)
        Me.xcmdRemoveSelectTransferData.TabIndex = 4
        Me.xcmdRemoveSelectTransferData.Text = "<"
        '
        'xcmdSelectTransferData
        '
        Me.xcmdSelectTransferData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectTransferData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectTransferData.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdSelectTransferData.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSelectTransferData.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdSelectTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectTransferData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectTransferData.Location = New System.Drawing.Point(264, 96)
        Me.xcmdSelectTransferData.Name = "xcmdSelectTransferData"
        Me.xcmdSelectTransferData.Size = New System.Drawing.Size(64, 32)
        Me.xcmdSelectTransferData.TabIndex = 3
        Me.xcmdSelectTransferData.Text = ">"
        '
        'xcmdSelectTransferDataAll
        '
        Me.xcmdSelectTransferDataAll.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectTransferDataAll.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectTransferDataAll.BtnStyle = MyXPButton.emunType.XPStyle.XPStyleStandard
        Me.xcmdSelectTransferDataAll.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSelectTransferDataAll.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdSelectTransferDataAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSelectTransferDataAll.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSelectTransferDataAll.Location = New System.Drawing.Point(264, 56)
        Me.xcmdSelectTransferDataAll.Name = "xcmdSelectTransferDataAll"
        Me.xcmdSelectTransferDataAll.Size = New System.Drawing.Size(64, 32)
        Me.xcmdSelectTransferDataAll.TabIndex = 2
        Me.xcmdSelectTransferDataAll.Text = ">>"
        '
        'grbTransferDataDescription
        '
        Me.grbTransferDataDescription.Controls.Add(Me.lblTransferDataDescription)
        Me.grbTransferDataDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbTransferDataDescription.Location = New System.Drawing.Point(8, 224)
        Me.grbTransferDataDescription.Name = "grbTransferDataDescription"
        Me.grbTransferDataDescription.Size = New System.Drawing.Size(584, 72)
        Me.grbTransferDataDescription.TabIndex = 8
        Me.grbTransferDataDescription.TabStop = False
        Me.grbTransferDataDescription.Text = "Descripttion"
        '
        'lblTransferDataDescription
        '
        Me.lblTransferDataDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTransferDataDescription.Location = New System.Drawing.Point(16, 24)
        Me.lblTransferDataDescription.Name = "lblTransferDataDescription"
        Me.lblTransferDataDescription.Size = New System.Drawing.Size(560, 40)
        Me.lblTransferDataDescription.TabIndex = 6
        '
        'lblSelectTransferData
        '
        Me.lblSelectTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblSelectTransferData.ForeColor = System.Drawing.Color.Navy
        Me.lblSelectTransferData.Location = New System.Drawing.Point(344, 24)
        Me.lblSelectTransferData.Name = "lblSelectTransferData"
        Me.lblSelectTransferData.Size = New System.Drawing.Size(216, 24)
        Me.lblSelectTransferData.TabIndex = 7
        Me.lblSelectTransferData.Text = "Select Data to be transferd"
        '
        'lblTransferData
        '
        Me.lblTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTransferData.ForeColor = System.Drawing.Color.Navy
        Me.lblTransferData.Location = New System.Drawing.Point(16, 24)
        Me.lblTransferData.Name = "lblTransferData"
        Me.lblTransferData.Size = New System.Drawing.Size(232, 24)
        Me.lblTransferData.TabIndex = 6
        Me.lblTransferData.Text = "Data that can transfer"
        '
        'lstSelectTransferData
        '
        Me.lstSelectTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstSelectTransferData.ItemHeight = 16
        Me.lstSelectTransferData.Location = New System.Drawing.Point(344, 48)
        Me.lstSelectTransferData.Name = "lstSelectTransferData"
        Me.lstSelectTransferData.Size = New System.Drawing.Size(240, 164)
        Me.lstSelectTransferData.TabIndex = 1
        '
        'lstTransferData
        '
        Me.lstTransferData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstTransferData.ItemHeight = 16
        Me.lstTransferData.Location = New System.Drawing.Point(16, 48)
        Me.lstTransferData.Name = "lstTransferData"
        Me.lstTransferData.Size = New System.Drawing.Size(240, 164)
        Me.lstTransferData.TabIndex = 0
        '
        'tbcExportSchedule
        '
        Me.tbcExportSchedule.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tbcExportSchedule.Controls.Add(Me.tbpExportData)
        Me.tbcExportSchedule.Controls.Add(Me.tbpTransferToBranch)
        Me.tbcExportSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.tbcExportSchedule.ItemSize = New System.Drawing.Size(62, 18)
        Me.tbcExportSchedule.Location = New System.Drawing.Point(8, 8)
        Me.tbcExportSchedule.Name = "tbcExportSchedule"
        Me.tbcExportSchedule.SelectedIndex = 0
        Me.tbcExportSchedule.Size = New System.Drawing.Size(624, 352)
        Me.tbcExportSchedule.TabIndex = 20
        '
        'frmSetScheduleSynchronizeData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(639, 439)
        Me.Controls.Add(Me.tbcExportSchedule)
        Me.Controls.Add(Me.xcmdOk)
        Me.Controls.Add(Me.xcmdApplySetting)
        Me.Controls.Add(Me.xcmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetScheduleSynchronizeData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Set Export Data Schedule"
        Me.grbExportDataSetting.ResumeLayout(False)
        Me.grbExportDataDescription.ResumeLayout(False)
        Me.tbpExportData.ResumeLayout(False)
        Me.tbpTransferToBranch.ResumeLayout(False)
        Me.grbTransferDataSetting.ResumeLayout(False)
        Me.grbTransferDataDescription.ResumeLayout(False)
        Me.tbcExportSchedule.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
