Partial Class frmMainManageData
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

    Friend WithEvents tlbManageData As System.Windows.Forms.ToolBar
    Friend WithEvents mnuTransferData As System.Windows.Forms.MenuItem
    Friend WithEvents mnuManageData As System.Windows.Forms.MainMenu
    Friend WithEvents tbbExportData As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbImportData As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents mniAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mniAboutProgram As System.Windows.Forms.MenuItem
    Friend WithEvents mniExit As System.Windows.Forms.MenuItem
    Friend WithEvents mniExportData As System.Windows.Forms.MenuItem
    Friend WithEvents mniSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mniImportData As System.Windows.Forms.MenuItem
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents mniManageDataTool As System.Windows.Forms.MenuItem
    Friend WithEvents mniSeparator2 As System.Windows.Forms.MenuItem
    Friend WithEvents mniPreference As System.Windows.Forms.MenuItem
    Friend WithEvents mniSetSynchronizeSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pgbDataProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDataProgress As System.Windows.Forms.Label
    Friend WithEvents grbDisplayDataProgress As System.Windows.Forms.GroupBox
    Friend WithEvents tbbTransferLog As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mniSetDataTypeGroup As System.Windows.Forms.MenuItem
    Friend WithEvents tbbImportDataFromSendFolder As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbTransferDataFromBranch As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSaveExportFileToRegion As System.Windows.Forms.ToolBarButton
    Friend WithEvents xcmdTestAutoExportToHQ As System.Windows.Forms.Button
    Friend WithEvents lblManageDataVersion As System.Windows.Forms.Label
    Friend WithEvents xcmdTestAutoExportToBranch As System.Windows.Forms.Button
    Friend WithEvents xcmdTestSyncDataToHQ As System.Windows.Forms.Button
    Friend WithEvents xcmdTestExportEachTerminal As System.Windows.Forms.Button
    Friend WithEvents tbbExportToEachTerminal As System.Windows.Forms.ToolBarButton
    Friend WithEvents mniSwitchLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents mniLang1 As System.Windows.Forms.MenuItem
    Friend WithEvents mniLang2 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCreateSQLFileToRegion As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainManageData))
        Me.mnuManageData = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuTransferData = New System.Windows.Forms.MenuItem
        Me.mniExportData = New System.Windows.Forms.MenuItem
        Me.mniImportData = New System.Windows.Forms.MenuItem
        Me.mniCreateSQLFileToRegion = New System.Windows.Forms.MenuItem
        Me.mniSeparator1 = New System.Windows.Forms.MenuItem
        Me.mniExit = New System.Windows.Forms.MenuItem
        Me.mniManageDataTool = New System.Windows.Forms.MenuItem
        Me.mniSetSynchronizeSchedule = New System.Windows.Forms.MenuItem
        Me.mniSeparator2 = New System.Windows.Forms.MenuItem
        Me.mniPreference = New System.Windows.Forms.MenuItem
        Me.mniSetDataTypeGroup = New System.Windows.Forms.MenuItem
        Me.mniSwitchLanguage = New System.Windows.Forms.MenuItem
        Me.mniLang1 = New System.Windows.Forms.MenuItem
        Me.mniLang2 = New System.Windows.Forms.MenuItem
        Me.mniAbout = New System.Windows.Forms.MenuItem
        Me.mniAboutProgram = New System.Windows.Forms.MenuItem
        Me.tlbManageData = New System.Windows.Forms.ToolBar
        Me.tbbExportData = New System.Windows.Forms.ToolBarButton
        Me.tbbImportData = New System.Windows.Forms.ToolBarButton
        Me.tbbTransferDataFromBranch = New System.Windows.Forms.ToolBarButton
        Me.tbbImportDataFromSendFolder = New System.Windows.Forms.ToolBarButton
        Me.tbbSaveExportFileToRegion = New System.Windows.Forms.ToolBarButton
        Me.tbbSeparator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbTransferLog = New System.Windows.Forms.ToolBarButton
        Me.tbbExportToEachTerminal = New System.Windows.Forms.ToolBarButton
        Me.tbbSeparator2 = New System.Windows.Forms.ToolBarButton
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pgbDataProgress = New System.Windows.Forms.ProgressBar
        Me.lblDataProgress = New System.Windows.Forms.Label
        Me.grbDisplayDataProgress = New System.Windows.Forms.GroupBox
        Me.xcmdTestAutoExportToHQ = New System.Windows.Forms.Button
        Me.lblManageDataVersion = New System.Windows.Forms.Label
        Me.xcmdTestAutoExportToBranch = New System.Windows.Forms.Button
        Me.xcmdTestSyncDataToHQ = New System.Windows.Forms.Button
        Me.xcmdTestExportEachTerminal = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbDisplayDataProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuManageData
        '
        Me.mnuManageData.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTransferData, Me.mniManageDataTool, Me.mniAbout})
        '
        'mnuTransferData
        '
        Me.mnuTransferData.Index = 0
        Me.mnuTransferData.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniExportData, Me.mniImportData, Me.mniCreateSQLFileToRegion, Me.mniSeparator1, Me.mniExit})
        Me.mnuTransferData.Text = "Transfer &Data"
        '
        'mniExportData
        '
        Me.mniExportData.Index = 0
        Me.mniExportData.Text = "&Export Data"
        '
        'mniImportData
        '
        Me.mniImportData.Index = 1
        Me.mniImportData.Text = "&Import Data"
        '
        'mniCreateSQLFileToRegion
        '
        Me.mniCreateSQLFileToRegion.Index = 2
        Me.mniCreateSQLFileToRegion.Text = "Create SQL File To Region"
        '
        'mniSeparator1
        '
        Me.mniSeparator1.Index = 3
        Me.mniSeparator1.Text = "-"
        '
        'mniExit
        '
        Me.mniExit.Index = 4
        Me.mniExit.Text = "Exit"
        '
        'mniManageDataTool
        '
        Me.mniManageDataTool.Index = 1
        Me.mniManageDataTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniSetSynchronizeSchedule, Me.mniSeparator2, Me.mniPreference, Me.mniSetDataTypeGroup, Me.mniSwitchLanguage})
        Me.mniManageDataTool.Text = "&Tool"
        '
        'mniSetSynchronizeSchedule
        '
        Me.mniSetSynchronizeSchedule.Index = 0
        Me.mniSetSynchronizeSchedule.Text = "&Synchronize Data Schedule"
        '
        'mniSeparator2
        '
        Me.mniSeparator2.Index = 1
        Me.mniSeparator2.Text = "-"
        '
        'mniPreference
        '
        Me.mniPreference.Index = 2
        Me.mniPreference.Text = "&Preference"
        '
        'mniSetDataTypeGroup
        '
        Me.mniSetDataTypeGroup.Index = 3
        Me.mniSetDataTypeGroup.Shortcut = System.Windows.Forms.Shortcut.CtrlF10
        Me.mniSetDataTypeGroup.Text = "Set DataType Group"
        Me.mniSetDataTypeGroup.Visible = False
        '
        'mniSwitchLanguage
        '
        Me.mniSwitchLanguage.Index = 4
        Me.mniSwitchLanguage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniLang1, Me.mniLang2})
        Me.mniSwitchLanguage.Text = "Language"
        '
        'mniLang1
        '
        Me.mniLang1.Checked = True
        Me.mniLang1.Index = 0
        Me.mniLang1.RadioCheck = True
        Me.mniLang1.Text = "Lang1"
        '
        'mniLang2
        '
        Me.mniLang2.Index = 1
        Me.mniLang2.RadioCheck = True
        Me.mniLang2.Text = "Lang2"
        '
        'mniAbout
        '
        Me.mniAbout.Index = 2
        Me.mniAbout.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniAboutProgram})
        Me.mniAbout.Text = "About"
        Me.mniAbout.Visible = False
        '
        'mniAboutProgram
        '
        Me.mniAboutProgram.Index = 0
        Me.mniAboutProgram.Text = "About Program"
        '
        'tlbManageData
        '
        Me.tlbManageData.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExportData, Me.tbbImportData, Me.tbbTransferDataFromBranch, Me.tbbImportDataFromSendFolder, Me.tbbSaveExportFileToRegion, Me.tbbSeparator1, Me.tbbTransferLog, Me.tbbExportToEachTerminal, Me.tbbSeparator2, Me.tbbExit})
        Me.tlbManageData.DropDownArrows = True
        Me.tlbManageData.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlbManageData.ImageList = Me.imlToolBar
        Me.tlbManageData.Location = New System.Drawing.Point(0, 0)
        Me.tlbManageData.Name = "tlbManageData"
        Me.tlbManageData.ShowToolTips = True
        Me.tlbManageData.Size = New System.Drawing.Size(713, 51)
        Me.tlbManageData.TabIndex = 2
        '
        'tbbExportData
        '
        Me.tbbExportData.ImageIndex = 4
        Me.tbbExportData.Name = "tbbExportData"
        Me.tbbExportData.Text = "Export Data"
        '
        'tbbImportData
        '
        Me.tbbImportData.ImageIndex = 3
        Me.tbbImportData.Name = "tbbImportData"
        Me.tbbImportData.Text = "Import Data"
        '
        'tbbTransferDataFromBranch
        '
        Me.tbbTransferDataFromBranch.ImageIndex = 10
        Me.tbbTransferDataFromBranch.Name = "tbbTransferDataFromBranch"
        Me.tbbTransferDataFromBranch.Text = "Transfer From Branch"
        '
        'tbbImportDataFromSendFolder
        '
        Me.tbbImportDataFromSendFolder.ImageIndex = 9
        Me.tbbImportDataFromSendFolder.Name = "tbbImportDataFromSendFolder"
        Me.tbbImportDataFromSendFolder.Text = "Import Branch"
        '
        'tbbSaveExportFileToRegion
        '
        Me.tbbSaveExportFileToRegion.ImageIndex = 11
        Me.tbbSaveExportFileToRegion.Name = "tbbSaveExportFileToRegion"
        Me.tbbSaveExportFileToRegion.Text = "File To Region"
        '
        'tbbSeparator1
        '
        Me.tbbSeparator1.Name = "tbbSeparator1"
        Me.tbbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbTransferLog
        '
        Me.tbbTransferLog.ImageIndex = 5
        Me.tbbTransferLog.Name = "tbbTransferLog"
        Me.tbbTransferLog.Text = "Log Report"
        '
        'tbbExportToEachTerminal
        '
        Me.tbbExportToEachTerminal.ImageIndex = 12
        Me.tbbExportToEachTerminal.Name = "tbbExportToEachTerminal"
        Me.tbbExportToEachTerminal.Text = "To Terminal"
        '
        'tbbSeparator2
        '
        Me.tbbSeparator2.Name = "tbbSeparator2"
        Me.tbbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "Exit"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "workplace2.png")
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(536, 24)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'pgbDataProgress
        '
        Me.pgbDataProgress.Location = New System.Drawing.Point(16, 120)
        Me.pgbDataProgress.Name = "pgbDataProgress"
        Me.pgbDataProgress.Size = New System.Drawing.Size(544, 24)
        Me.pgbDataProgress.TabIndex = 5
        '
        'lblDataProgress
        '
        Me.lblDataProgress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDataProgress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblDataProgress.ForeColor = System.Drawing.Color.Navy
        Me.lblDataProgress.Location = New System.Drawing.Point(16, 56)
        Me.lblDataProgress.Name = "lblDataProgress"
        Me.lblDataProgress.Size = New System.Drawing.Size(544, 64)
        Me.lblDataProgress.TabIndex = 4
        '
        'grbDisplayDataProgress
        '
        Me.grbDisplayDataProgress.Controls.Add(Me.pgbDataProgress)
        Me.grbDisplayDataProgress.Controls.Add(Me.lblDataProgress)
        Me.grbDisplayDataProgress.Controls.Add(Me.PictureBox1)
        Me.grbDisplayDataProgress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grbDisplayDataProgress.Location = New System.Drawing.Point(20, 72)
        Me.grbDisplayDataProgress.Name = "grbDisplayDataProgress"
        Me.grbDisplayDataProgress.Size = New System.Drawing.Size(578, 168)
        Me.grbDisplayDataProgress.TabIndex = 8
        Me.grbDisplayDataProgress.TabStop = False
        Me.grbDisplayDataProgress.Visible = False
        '
        'xcmdTestAutoExportToHQ
        '
        Me.xcmdTestAutoExportToHQ.Location = New System.Drawing.Point(360, 246)
        Me.xcmdTestAutoExportToHQ.Name = "xcmdTestAutoExportToHQ"
        Me.xcmdTestAutoExportToHQ.Size = New System.Drawing.Size(154, 33)
        Me.xcmdTestAutoExportToHQ.TabIndex = 10
        Me.xcmdTestAutoExportToHQ.Text = "Test AutoExportToHQ"
        Me.xcmdTestAutoExportToHQ.UseVisualStyleBackColor = True
        Me.xcmdTestAutoExportToHQ.Visible = False
        '
        'lblManageDataVersion
        '
        Me.lblManageDataVersion.AutoSize = True
        Me.lblManageDataVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblManageDataVersion.ForeColor = System.Drawing.Color.Navy
        Me.lblManageDataVersion.Location = New System.Drawing.Point(12, 269)
        Me.lblManageDataVersion.Name = "lblManageDataVersion"
        Me.lblManageDataVersion.Size = New System.Drawing.Size(89, 13)
        Me.lblManageDataVersion.TabIndex = 11
        Me.lblManageDataVersion.Text = "Version 6.0.2.0"
        '
        'xcmdTestAutoExportToBranch
        '
        Me.xcmdTestAutoExportToBranch.Location = New System.Drawing.Point(520, 246)
        Me.xcmdTestAutoExportToBranch.Name = "xcmdTestAutoExportToBranch"
        Me.xcmdTestAutoExportToBranch.Size = New System.Drawing.Size(154, 33)
        Me.xcmdTestAutoExportToBranch.TabIndex = 12
        Me.xcmdTestAutoExportToBranch.Text = "Test AutoExportToBranch"
        Me.xcmdTestAutoExportToBranch.UseVisualStyleBackColor = True
        Me.xcmdTestAutoExportToBranch.Visible = False
        '
        'xcmdTestSyncDataToHQ
        '
        Me.xcmdTestSyncDataToHQ.Location = New System.Drawing.Point(200, 246)
        Me.xcmdTestSyncDataToHQ.Name = "xcmdTestSyncDataToHQ"
        Me.xcmdTestSyncDataToHQ.Size = New System.Drawing.Size(154, 33)
        Me.xcmdTestSyncDataToHQ.TabIndex = 13
        Me.xcmdTestSyncDataToHQ.Text = "Test SyncData"
        Me.xcmdTestSyncDataToHQ.UseVisualStyleBackColor = True
        Me.xcmdTestSyncDataToHQ.Visible = False
        '
        'xcmdTestExportEachTerminal
        '
        Me.xcmdTestExportEachTerminal.Location = New System.Drawing.Point(520, 207)
        Me.xcmdTestExportEachTerminal.Name = "xcmdTestExportEachTerminal"
        Me.xcmdTestExportEachTerminal.Size = New System.Drawing.Size(154, 33)
        Me.xcmdTestExportEachTerminal.TabIndex = 14
        Me.xcmdTestExportEachTerminal.Text = "Test Export Each Terminal"
        Me.xcmdTestExportEachTerminal.UseVisualStyleBackColor = True
        Me.xcmdTestExportEachTerminal.Visible = False
        '
        'frmMainManageData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(713, 291)
        Me.Controls.Add(Me.xcmdTestExportEachTerminal)
        Me.Controls.Add(Me.xcmdTestSyncDataToHQ)
        Me.Controls.Add(Me.xcmdTestAutoExportToBranch)
        Me.Controls.Add(Me.lblManageDataVersion)
        Me.Controls.Add(Me.xcmdTestAutoExportToHQ)
        Me.Controls.Add(Me.grbDisplayDataProgress)
        Me.Controls.Add(Me.tlbManageData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuManageData
        Me.Name = "frmMainManageData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "pRoMiSe Manage Data"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbDisplayDataProgress.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
