<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveExportFileToRegionFolder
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveExportFileToRegionFolder))
        Me.grbSelectRegion = New System.Windows.Forms.GroupBox
        Me.chkSelectAllRegion = New System.Windows.Forms.CheckBox
        Me.lblSelectRegion = New System.Windows.Forms.Label
        Me.lvwExportRegion = New System.Windows.Forms.ListView
        Me.chdSelectRegion = New System.Windows.Forms.ColumnHeader
        Me.chdRegionName = New System.Windows.Forms.ColumnHeader
        Me.chdShopInRegion = New System.Windows.Forms.ColumnHeader
        Me.xcmdCopyExportFile = New MyXPButton.MyXPButton
        Me.xcmdCancel = New MyXPButton.MyXPButton
        Me.fbdlgCopyFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.ofdlgSQLMasterFile = New System.Windows.Forms.OpenFileDialog
        Me.grbSelectRegion.SuspendLayout()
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
        Me.grbSelectRegion.Size = New System.Drawing.Size(720, 472)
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
        Me.chkSelectAllRegion.TabIndex = 2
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
        Me.lblSelectRegion.Text = "เลือก Region ที่ต้องการ copy export file"
        '
        'lvwExportRegion
        '
        Me.lvwExportRegion.CheckBoxes = True
        Me.lvwExportRegion.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdSelectRegion, Me.chdRegionName, Me.chdShopInRegion})
        Me.lvwExportRegion.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportRegion.GridLines = True
        Me.lvwExportRegion.Location = New System.Drawing.Point(8, 72)
        Me.lvwExportRegion.Name = "lvwExportRegion"
        Me.lvwExportRegion.Size = New System.Drawing.Size(696, 392)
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
        Me.chdRegionName.Text = "ชื่อ Region"
        Me.chdRegionName.Width = 272
        '
        'chdShopInRegion
        '
        Me.chdShopInRegion.Text = "ร้านใน Region"
        Me.chdShopInRegion.Width = 358
        '
        'xcmdCopyExportFile
        '
        Me.xcmdCopyExportFile.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCopyExportFile.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCopyExportFile.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdCopyExportFile.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdCopyExportFile.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdCopyExportFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdCopyExportFile.ForeColor = System.Drawing.Color.Navy
        Me.xcmdCopyExportFile.Image = CType(resources.GetObject("xcmdCopyExportFile.Image"), System.Drawing.Image)
        Me.xcmdCopyExportFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdCopyExportFile.Location = New System.Drawing.Point(184, 491)
        Me.xcmdCopyExportFile.Name = "xcmdCopyExportFile"
        Me.xcmdCopyExportFile.Size = New System.Drawing.Size(141, 44)
        Me.xcmdCopyExportFile.TabIndex = 15
        Me.xcmdCopyExportFile.Text = "CopyFile"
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
        Me.xcmdCancel.Location = New System.Drawing.Point(413, 491)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(141, 44)
        Me.xcmdCancel.TabIndex = 18
        Me.xcmdCancel.Text = "Cancel"
        '
        'ofdlgSQLMasterFile
        '
        Me.ofdlgSQLMasterFile.Filter = "SQL File (*.sql)|*.sql"
        '
        'frmSaveExportFileToRegionFolder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(738, 549)
        Me.Controls.Add(Me.xcmdCancel)
        Me.Controls.Add(Me.xcmdCopyExportFile)
        Me.Controls.Add(Me.grbSelectRegion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveExportFileToRegionFolder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Save Export File To Region Folder"
        Me.grbSelectRegion.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwExportRegion As System.Windows.Forms.ListView
    Friend WithEvents chdSelectRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdRegionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents grbSelectRegion As System.Windows.Forms.GroupBox
    Friend WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents chdShopInRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSelectRegion As System.Windows.Forms.Label
    Friend WithEvents chkSelectAllRegion As System.Windows.Forms.CheckBox
    Friend WithEvents xcmdCopyExportFile As MyXPButton.MyXPButton
    Friend WithEvents fbdlgCopyFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ofdlgSQLMasterFile As System.Windows.Forms.OpenFileDialog
End Class
