<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTransferReport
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
        Me.lblReportType = New System.Windows.Forms.Label
        Me.cboReportType = New System.Windows.Forms.ComboBox
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.lblYearMonth = New System.Windows.Forms.Label
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.lblFromShop = New System.Windows.Forms.Label
        Me.cboFromShop = New System.Windows.Forms.ComboBox
        Me.lblToShop = New System.Windows.Forms.Label
        Me.cboToShop = New System.Windows.Forms.ComboBox
        Me.xcmdShowReport = New MyXPButton.MyXPButton
        Me.lvwReport = New System.Windows.Forms.ListView
        Me.lblFileDetail = New System.Windows.Forms.Label
        Me.lvwFileDetail = New System.Windows.Forms.ListView
        Me.xcmdClose = New MyXPButton.MyXPButton
        Me.SuspendLayout()
        '
        'lblReportType
        '
        Me.lblReportType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblReportType.ForeColor = System.Drawing.Color.Navy
        Me.lblReportType.Location = New System.Drawing.Point(16, 16)
        Me.lblReportType.Name = "lblReportType"
        Me.lblReportType.Size = New System.Drawing.Size(120, 24)
        Me.lblReportType.TabIndex = 0
        '
        'cboReportType
        '
        Me.cboReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportType.Location = New System.Drawing.Point(136, 14)
        Me.cboReportType.Name = "cboReportType"
        Me.cboReportType.Size = New System.Drawing.Size(300, 24)
        Me.cboReportType.TabIndex = 1
        '
        'lblFromDate
        '
        Me.lblFromDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblFromDate.ForeColor = System.Drawing.Color.Navy
        Me.lblFromDate.Location = New System.Drawing.Point(16, 48)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(120, 24)
        Me.lblFromDate.TabIndex = 2
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFromDate.Location = New System.Drawing.Point(136, 46)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(140, 24)
        Me.dtpFromDate.TabIndex = 3
        '
        'lblToDate
        '
        Me.lblToDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblToDate.ForeColor = System.Drawing.Color.Navy
        Me.lblToDate.Location = New System.Drawing.Point(296, 48)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(80, 24)
        Me.lblToDate.TabIndex = 4
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpToDate.Location = New System.Drawing.Point(376, 46)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(140, 24)
        Me.dtpToDate.TabIndex = 5
        '
        'lblYearMonth
        '
        Me.lblYearMonth.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblYearMonth.ForeColor = System.Drawing.Color.Navy
        Me.lblYearMonth.Location = New System.Drawing.Point(536, 48)
        Me.lblYearMonth.Name = "lblYearMonth"
        Me.lblYearMonth.Size = New System.Drawing.Size(110, 24)
        Me.lblYearMonth.TabIndex = 6
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.Location = New System.Drawing.Point(646, 46)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(70, 24)
        Me.cboYear.TabIndex = 7
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.Location = New System.Drawing.Point(722, 46)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(50, 24)
        Me.cboMonth.TabIndex = 8
        '
        'lblFromShop
        '
        Me.lblFromShop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblFromShop.ForeColor = System.Drawing.Color.Navy
        Me.lblFromShop.Location = New System.Drawing.Point(16, 80)
        Me.lblFromShop.Name = "lblFromShop"
        Me.lblFromShop.Size = New System.Drawing.Size(120, 24)
        Me.lblFromShop.TabIndex = 9
        '
        'cboFromShop
        '
        Me.cboFromShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFromShop.Location = New System.Drawing.Point(136, 78)
        Me.cboFromShop.Name = "cboFromShop"
        Me.cboFromShop.Size = New System.Drawing.Size(220, 24)
        Me.cboFromShop.TabIndex = 10
        '
        'lblToShop
        '
        Me.lblToShop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblToShop.ForeColor = System.Drawing.Color.Navy
        Me.lblToShop.Location = New System.Drawing.Point(376, 80)
        Me.lblToShop.Name = "lblToShop"
        Me.lblToShop.Size = New System.Drawing.Size(80, 24)
        Me.lblToShop.TabIndex = 11
        '
        'cboToShop
        '
        Me.cboToShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToShop.Location = New System.Drawing.Point(456, 78)
        Me.cboToShop.Name = "cboToShop"
        Me.cboToShop.Size = New System.Drawing.Size(220, 24)
        Me.cboToShop.TabIndex = 12
        '
        'xcmdShowReport
        '
        Me.xcmdShowReport.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdShowReport.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdShowReport.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdShowReport.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdShowReport.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdShowReport.Location = New System.Drawing.Point(696, 76)
        Me.xcmdShowReport.Name = "xcmdShowReport"
        Me.xcmdShowReport.Size = New System.Drawing.Size(120, 32)
        Me.xcmdShowReport.TabIndex = 13
        '
        'lvwReport
        '
        Me.lvwReport.FullRowSelect = True
        Me.lvwReport.GridLines = True
        Me.lvwReport.HideSelection = False
        Me.lvwReport.MultiSelect = False
        Me.lvwReport.View = System.Windows.Forms.View.Details
        Me.lvwReport.Location = New System.Drawing.Point(16, 116)
        Me.lvwReport.Name = "lvwReport"
        Me.lvwReport.Size = New System.Drawing.Size(800, 260)
        Me.lvwReport.TabIndex = 14
        '
        'lblFileDetail
        '
        Me.lblFileDetail.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblFileDetail.ForeColor = System.Drawing.Color.Navy
        Me.lblFileDetail.Location = New System.Drawing.Point(16, 384)
        Me.lblFileDetail.Name = "lblFileDetail"
        Me.lblFileDetail.Size = New System.Drawing.Size(300, 24)
        Me.lblFileDetail.TabIndex = 15
        '
        'lvwFileDetail
        '
        Me.lvwFileDetail.FullRowSelect = True
        Me.lvwFileDetail.GridLines = True
        Me.lvwFileDetail.View = System.Windows.Forms.View.Details
        Me.lvwFileDetail.Location = New System.Drawing.Point(16, 408)
        Me.lvwFileDetail.Name = "lvwFileDetail"
        Me.lvwFileDetail.Size = New System.Drawing.Size(800, 130)
        Me.lvwFileDetail.TabIndex = 16
        '
        'xcmdClose
        '
        Me.xcmdClose.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdClose.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdClose.BtnStyle = MyXPButton.emunType.XPStyle.[Default]
        Me.xcmdClose.ButtonColorA = System.Drawing.Color.FromArgb(250, 250, 248)
        Me.xcmdClose.ButtonColorB = System.Drawing.Color.FromArgb(240, 240, 234)
        Me.xcmdClose.Location = New System.Drawing.Point(696, 548)
        Me.xcmdClose.Name = "xcmdClose"
        Me.xcmdClose.Size = New System.Drawing.Size(120, 32)
        Me.xcmdClose.TabIndex = 17
        '
        'frmSelectTransferReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(832, 592)
        Me.Controls.Add(Me.xcmdClose)
        Me.Controls.Add(Me.lvwFileDetail)
        Me.Controls.Add(Me.lblFileDetail)
        Me.Controls.Add(Me.lvwReport)
        Me.Controls.Add(Me.xcmdShowReport)
        Me.Controls.Add(Me.cboToShop)
        Me.Controls.Add(Me.lblToShop)
        Me.Controls.Add(Me.cboFromShop)
        Me.Controls.Add(Me.lblFromShop)
        Me.Controls.Add(Me.cboMonth)
        Me.Controls.Add(Me.cboYear)
        Me.Controls.Add(Me.lblYearMonth)
        Me.Controls.Add(Me.dtpToDate)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.dtpFromDate)
        Me.Controls.Add(Me.lblFromDate)
        Me.Controls.Add(Me.cboReportType)
        Me.Controls.Add(Me.lblReportType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSelectTransferReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Report"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblReportType As System.Windows.Forms.Label
    Friend WithEvents cboReportType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblYearMonth As System.Windows.Forms.Label
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblFromShop As System.Windows.Forms.Label
    Friend WithEvents cboFromShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblToShop As System.Windows.Forms.Label
    Friend WithEvents cboToShop As System.Windows.Forms.ComboBox
    Friend WithEvents xcmdShowReport As MyXPButton.MyXPButton
    Friend WithEvents lvwReport As System.Windows.Forms.ListView
    Friend WithEvents lblFileDetail As System.Windows.Forms.Label
    Friend WithEvents lvwFileDetail As System.Windows.Forms.ListView
    Friend WithEvents xcmdClose As MyXPButton.MyXPButton
End Class
