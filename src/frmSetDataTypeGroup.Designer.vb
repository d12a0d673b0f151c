<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetDataTypeGroup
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

    Friend WithEvents lblDataTypeGroup As System.Windows.Forms.Label
    Friend WithEvents cboDataTypeGroup As System.Windows.Forms.ComboBox
    Friend WithEvents grbMoveDataTypeOrder As System.Windows.Forms.GroupBox
    Friend WithEvents xcmdSelectAllDataType As MyXPButton.MyXPButton
    Friend WithEvents xcmdMoveDataTypeUp As MyXPButton.MyXPButton
    Friend WithEvents xcmdMoveDataTypeDown As MyXPButton.MyXPButton
    Friend WithEvents xcmdRemoveAllDataType As MyXPButton.MyXPButton
    Friend WithEvents xcmdRemoveDataType As MyXPButton.MyXPButton
    Friend WithEvents xcmdSelectDataType As MyXPButton.MyXPButton
    Friend WithEvents lvwDataType As System.Windows.Forms.ListView
    Friend WithEvents chdDataTypeNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdDataType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwSelectDataType As System.Windows.Forms.ListView
    Friend WithEvents chdSelectDataTypeNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdSelectDataType As System.Windows.Forms.ColumnHeader
    Friend WithEvents xcmdSaveData As MyXPButton.MyXPButton
    Friend WithEvents xcmdClose As MyXPButton.MyXPButton
    Friend WithEvents xcmdExportTransferDataType As MyXPButton.MyXPButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetDataTypeGroup))
        Me.lblDataTypeGroup = New System.Windows.Forms.Label
        Me.grbMoveDataTypeOrder = New System.Windows.Forms.GroupBox
        Me.xcmdMoveDataTypeDown = New MyXPButton.MyXPButton
        Me.xcmdMoveDataTypeUp = New MyXPButton.MyXPButton
        Me.xcmdSelectAllDataType = New MyXPButton.MyXPButton
        Me.cboDataTypeGroup = New System.Windows.Forms.ComboBox
        Me.xcmdRemoveAllDataType = New MyXPButton.MyXPButton
        Me.xcmdRemoveDataType = New MyXPButton.MyXPButton
        Me.xcmdSelectDataType = New MyXPButton.MyXPButton
        Me.xcmdSaveData = New MyXPButton.MyXPButton
        Me.xcmdClose = New MyXPButton.MyXPButton
        Me.lvwDataType = New System.Windows.Forms.ListView
        Me.chdDataTypeNo = New System.Windows.Forms.ColumnHeader
        Me.chdDataType = New System.Windows.Forms.ColumnHeader
        Me.lvwSelectDataType = New System.Windows.Forms.ListView
        Me.chdSelectDataTypeNo = New System.Windows.Forms.ColumnHeader
        Me.chdSelectDataType = New System.Windows.Forms.ColumnHeader
        Me.xcmdExportTransferDataType = New MyXPButton.MyXPButton
        Me.grbMoveDataTypeOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataTypeGroup
        '
        Me.lblDataTypeGroup.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblDataTypeGroup.ForeColor = System.Drawing.Color.Navy
        Me.lblDataTypeGroup.Location = New System.Drawing.Point(16, 16)
        Me.lblDataTypeGroup.Name = "lblDataTypeGroup"
        Me.lblDataTypeGroup.Size = New System.Drawing.Size(156, 24)
        Me.lblDataTypeGroup.TabIndex = 0
        Me.lblDataTypeGroup.Text = "กลุ่มของชนิดข้อมูล"
        '
        'grbMoveDataTypeOrder
        '
        Me.grbMoveDataTypeOrder.Controls.Add(Me.xcmdMoveDataTypeDown)
        Me.grbMoveDataTypeOrder.Controls.Add(Me.xcmdMoveDataTypeUp)
        Me.grbMoveDataTypeOrder.Location = New System.Drawing.Point(678, 64)
        Me.grbMoveDataTypeOrder.Name = "grbMoveDataTypeOrder"
        Me.grbMoveDataTypeOrder.Size = New System.Drawing.Size(104, 136)
        Me.grbMoveDataTypeOrder.TabIndex = 6
        Me.grbMoveDataTypeOrder.TabStop = False
        '
        'xcmdMoveDataTypeDown
        '
        Me.xcmdMoveDataTypeDown.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdMoveDataTypeDown.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdMoveDataTypeDown.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdMoveDataTypeDown.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdMoveDataTypeDown.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdMoveDataTypeDown.Image = CType(resources.GetObject("xcmdMoveDataTypeDown.Image"), System.Drawing.Image)
        Me.xcmdMoveDataTypeDown.Location = New System.Drawing.Point(8, 80)
        Me.xcmdMoveDataTypeDown.Name = "xcmdMoveDataTypeDown"
        Me.xcmdMoveDataTypeDown.Size = New System.Drawing.Size(80, 40)
        Me.xcmdMoveDataTypeDown.TabIndex = 1
        '
        'xcmdMoveDataTypeUp
        '
        Me.xcmdMoveDataTypeUp.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdMoveDataTypeUp.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdMoveDataTypeUp.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdMoveDataTypeUp.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdMoveDataTypeUp.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdMoveDataTypeUp.Image = CType(resources.GetObject("xcmdMoveDataTypeUp.Image"), System.Drawing.Image)
        Me.xcmdMoveDataTypeUp.Location = New System.Drawing.Point(8, 16)
        Me.xcmdMoveDataTypeUp.Name = "xcmdMoveDataTypeUp"
        Me.xcmdMoveDataTypeUp.Size = New System.Drawing.Size(80, 40)
        Me.xcmdMoveDataTypeUp.TabIndex = 0
        '
        'xcmdSelectAllDataType
        '
        Me.xcmdSelectAllDataType.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectAllDataType.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectAllDataType.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdSelectAllDataType.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdSelectAllDataType.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdSelectAllDataType.Image = CType(resources.GetObject("xcmdSelectAllDataType.Image"), System.Drawing.Image)
        Me.xcmdSelectAllDataType.Location = New System.Drawing.Point(302, 104)
        Me.xcmdSelectAllDataType.Name = "xcmdSelectAllDataType"
        Me.xcmdSelectAllDataType.Size = New System.Drawing.Size(80, 40)
        Me.xcmdSelectAllDataType.TabIndex = 2
        Me.xcmdSelectAllDataType.Text = ">>"
        '
        'cboDataTypeGroup
        '
        Me.cboDataTypeGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataTypeGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboDataTypeGroup.Location = New System.Drawing.Point(178, 16)
        Me.cboDataTypeGroup.Name = "cboDataTypeGroup"
        Me.cboDataTypeGroup.Size = New System.Drawing.Size(328, 26)
        Me.cboDataTypeGroup.TabIndex = 1
        '
        'xcmdRemoveAllDataType
        '
        Me.xcmdRemoveAllDataType.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveAllDataType.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveAllDataType.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdRemoveAllDataType.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdRemoveAllDataType.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdRemoveAllDataType.Image = CType(resources.GetObject("xcmdRemoveAllDataType.Image"), System.Drawing.Image)
        Me.xcmdRemoveAllDataType.Location = New System.Drawing.Point(302, 272)
        Me.xcmdRemoveAllDataType.Name = "xcmdRemoveAllDataType"
        Me.xcmdRemoveAllDataType.Size = New System.Drawing.Size(80, 40)
        Me.xcmdRemoveAllDataType.TabIndex = 5
        Me.xcmdRemoveAllDataType.Text = "<<"
        '
        'xcmdRemoveDataType
        '
        Me.xcmdRemoveDataType.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdRemoveDataType.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdRemoveDataType.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdRemoveDataType.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdRemoveDataType.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdRemoveDataType.Image = CType(resources.GetObject("xcmdRemoveDataType.Image"), System.Drawing.Image)
        Me.xcmdRemoveDataType.Location = New System.Drawing.Point(302, 216)
        Me.xcmdRemoveDataType.Name = "xcmdRemoveDataType"
        Me.xcmdRemoveDataType.Size = New System.Drawing.Size(80, 40)
        Me.xcmdRemoveDataType.TabIndex = 4
        Me.xcmdRemoveDataType.Text = "<"
        '
        'xcmdSelectDataType
        '
        Me.xcmdSelectDataType.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSelectDataType.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSelectDataType.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdSelectDataType.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdSelectDataType.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdSelectDataType.Image = CType(resources.GetObject("xcmdSelectDataType.Image"), System.Drawing.Image)
        Me.xcmdSelectDataType.Location = New System.Drawing.Point(302, 160)
        Me.xcmdSelectDataType.Name = "xcmdSelectDataType"
        Me.xcmdSelectDataType.Size = New System.Drawing.Size(80, 40)
        Me.xcmdSelectDataType.TabIndex = 3
        Me.xcmdSelectDataType.Text = ">"
        '
        'xcmdSaveData
        '
        Me.xcmdSaveData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSaveData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSaveData.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdSaveData.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdSaveData.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdSaveData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdSaveData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSaveData.Image = CType(resources.GetObject("xcmdSaveData.Image"), System.Drawing.Image)
        Me.xcmdSaveData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdSaveData.Location = New System.Drawing.Point(225, 392)
        Me.xcmdSaveData.Name = "xcmdSaveData"
        Me.xcmdSaveData.Size = New System.Drawing.Size(134, 48)
        Me.xcmdSaveData.TabIndex = 7
        Me.xcmdSaveData.Text = "Save"
        '
        'xcmdClose
        '
        Me.xcmdClose.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdClose.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdClose.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdClose.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdClose.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdClose.ForeColor = System.Drawing.Color.Navy
        Me.xcmdClose.Image = CType(resources.GetObject("xcmdClose.Image"), System.Drawing.Image)
        Me.xcmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdClose.Location = New System.Drawing.Point(433, 392)
        Me.xcmdClose.Name = "xcmdClose"
        Me.xcmdClose.Size = New System.Drawing.Size(134, 48)
        Me.xcmdClose.TabIndex = 8
        Me.xcmdClose.Text = "Close"
        '
        'lvwDataType
        '
        Me.lvwDataType.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdDataTypeNo, Me.chdDataType})
        Me.lvwDataType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwDataType.FullRowSelect = True
        Me.lvwDataType.GridLines = True
        Me.lvwDataType.Location = New System.Drawing.Point(16, 64)
        Me.lvwDataType.MultiSelect = False
        Me.lvwDataType.Name = "lvwDataType"
        Me.lvwDataType.Size = New System.Drawing.Size(274, 320)
        Me.lvwDataType.TabIndex = 9
        Me.lvwDataType.UseCompatibleStateImageBehavior = False
        Me.lvwDataType.View = System.Windows.Forms.View.Details
        '
        'chdDataTypeNo
        '
        Me.chdDataTypeNo.Text = ""
        Me.chdDataTypeNo.Width = 20
        '
        'chdDataType
        '
        Me.chdDataType.Text = "ชนิดข้อมูล"
        Me.chdDataType.Width = 229
        '
        'lvwSelectDataType
        '
        Me.lvwSelectDataType.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdSelectDataTypeNo, Me.chdSelectDataType})
        Me.lvwSelectDataType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwSelectDataType.FullRowSelect = True
        Me.lvwSelectDataType.GridLines = True
        Me.lvwSelectDataType.Location = New System.Drawing.Point(398, 64)
        Me.lvwSelectDataType.MultiSelect = False
        Me.lvwSelectDataType.Name = "lvwSelectDataType"
        Me.lvwSelectDataType.Size = New System.Drawing.Size(274, 320)
        Me.lvwSelectDataType.TabIndex = 10
        Me.lvwSelectDataType.UseCompatibleStateImageBehavior = False
        Me.lvwSelectDataType.View = System.Windows.Forms.View.Details
        '
        'chdSelectDataTypeNo
        '
        Me.chdSelectDataTypeNo.Text = ""
        Me.chdSelectDataTypeNo.Width = 20
        '
        'chdSelectDataType
        '
        Me.chdSelectDataType.Text = "ชนิดข้อมูล"
        Me.chdSelectDataType.Width = 225
        '
        'xcmdExportTransferDataType
        '
        Me.xcmdExportTransferDataType.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportTransferDataType.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportTransferDataType.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdExportTransferDataType.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdExportTransferDataType.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdExportTransferDataType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportTransferDataType.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportTransferDataType.Location = New System.Drawing.Point(626, 392)
        Me.xcmdExportTransferDataType.Name = "xcmdExportTransferDataType"
        Me.xcmdExportTransferDataType.Size = New System.Drawing.Size(134, 48)
        Me.xcmdExportTransferDataType.TabIndex = 11
        Me.xcmdExportTransferDataType.Text = "Export Setting"
        '
        'frmSetDataTypeGroup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(792, 456)
        Me.Controls.Add(Me.xcmdExportTransferDataType)
        Me.Controls.Add(Me.xcmdClose)
        Me.Controls.Add(Me.xcmdSaveData)
        Me.Controls.Add(Me.xcmdSelectDataType)
        Me.Controls.Add(Me.xcmdRemoveDataType)
        Me.Controls.Add(Me.xcmdRemoveAllDataType)
        Me.Controls.Add(Me.cboDataTypeGroup)
        Me.Controls.Add(Me.xcmdSelectAllDataType)
        Me.Controls.Add(Me.grbMoveDataTypeOrder)
        Me.Controls.Add(Me.lblDataTypeGroup)
        Me.Controls.Add(Me.lvwDataType)
        Me.Controls.Add(Me.lvwSelectDataType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetDataTypeGroup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "กำหนดค่าและลำดับชนิดการส่งข้อมูล"
        Me.grbMoveDataTypeOrder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
