<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetPreference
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
    Friend WithEvents cdlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents xcmdOk As MyXPButton.MyXPButton
    Friend WithEvents chkExportAdvanceMode As System.Windows.Forms.CheckBox
    Friend WithEvents lblMaxFileDayInBackup As System.Windows.Forms.Label
    Friend WithEvents lblManageDataVersion As System.Windows.Forms.Label
    Friend WithEvents txtMaxFileDayInBackup As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetPreference))
        Me.cdlgColor = New System.Windows.Forms.ColorDialog
        Me.xcmdCancel = New MyXPButton.MyXPButton
        Me.xcmdOk = New MyXPButton.MyXPButton
        Me.chkExportAdvanceMode = New System.Windows.Forms.CheckBox
        Me.lblMaxFileDayInBackup = New System.Windows.Forms.Label
        Me.txtMaxFileDayInBackup = New System.Windows.Forms.TextBox
        Me.lblManageDataVersion = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cdlgColor
        '
        Me.cdlgColor.FullOpen = True
        '
        'xcmdCancel
        '
        Me.xcmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdCancel.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdCancel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdCancel.ForeColor = System.Drawing.Color.Navy
        Me.xcmdCancel.Image = CType(resources.GetObject("xcmdCancel.Image"), System.Drawing.Image)
        Me.xcmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdCancel.Location = New System.Drawing.Point(243, 149)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(123, 47)
        Me.xcmdCancel.TabIndex = 16
        Me.xcmdCancel.Text = "Cancel"
        '
        'xcmdOk
        '
        Me.xcmdOk.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdOk.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdOk.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdOk.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdOk.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdOk.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdOk.ForeColor = System.Drawing.Color.Navy
        Me.xcmdOk.Image = CType(resources.GetObject("xcmdOk.Image"), System.Drawing.Image)
        Me.xcmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdOk.Location = New System.Drawing.Point(41, 149)
        Me.xcmdOk.Name = "xcmdOk"
        Me.xcmdOk.Size = New System.Drawing.Size(123, 47)
        Me.xcmdOk.TabIndex = 15
        Me.xcmdOk.Text = "Ok"
        '
        'chkExportAdvanceMode
        '
        Me.chkExportAdvanceMode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.chkExportAdvanceMode.ForeColor = System.Drawing.Color.Navy
        Me.chkExportAdvanceMode.Location = New System.Drawing.Point(12, 52)
        Me.chkExportAdvanceMode.Name = "chkExportAdvanceMode"
        Me.chkExportAdvanceMode.Size = New System.Drawing.Size(240, 24)
        Me.chkExportAdvanceMode.TabIndex = 17
        Me.chkExportAdvanceMode.Text = "Export Data Advance Mode"
        '
        'lblMaxFileDayInBackup
        '
        Me.lblMaxFileDayInBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMaxFileDayInBackup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblMaxFileDayInBackup.ForeColor = System.Drawing.Color.Navy
        Me.lblMaxFileDayInBackup.Location = New System.Drawing.Point(12, 92)
        Me.lblMaxFileDayInBackup.Name = "lblMaxFileDayInBackup"
        Me.lblMaxFileDayInBackup.Size = New System.Drawing.Size(200, 24)
        Me.lblMaxFileDayInBackup.TabIndex = 18
        Me.lblMaxFileDayInBackup.Text = "Max File Day in Backup Folder"
        '
        'txtMaxFileDayInBackup
        '
        Me.txtMaxFileDayInBackup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtMaxFileDayInBackup.Location = New System.Drawing.Point(238, 92)
        Me.txtMaxFileDayInBackup.Name = "txtMaxFileDayInBackup"
        Me.txtMaxFileDayInBackup.Size = New System.Drawing.Size(64, 23)
        Me.txtMaxFileDayInBackup.TabIndex = 19
        '
        'lblManageDataVersion
        '
        Me.lblManageDataVersion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblManageDataVersion.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblManageDataVersion.ForeColor = System.Drawing.Color.Red
        Me.lblManageDataVersion.Location = New System.Drawing.Point(20, 9)
        Me.lblManageDataVersion.Name = "lblManageDataVersion"
        Me.lblManageDataVersion.Size = New System.Drawing.Size(379, 24)
        Me.lblManageDataVersion.TabIndex = 20
        Me.lblManageDataVersion.Text = "Manage Data Class Version "
        '
        'frmSetPreference
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(426, 218)
        Me.Controls.Add(Me.lblManageDataVersion)
        Me.Controls.Add(Me.txtMaxFileDayInBackup)
        Me.Controls.Add(Me.lblMaxFileDayInBackup)
        Me.Controls.Add(Me.chkExportAdvanceMode)
        Me.Controls.Add(Me.xcmdOk)
        Me.Controls.Add(Me.xcmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetPreference"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preference"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
