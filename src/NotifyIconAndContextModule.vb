' Builds the system-tray icon and its context menu for the manage-data program and routes their
' events to the main form, the export wizard and the import process. SetMainNotifyAndContextMenu
' must run after mainManageData and the progress-control globals exist, because the handlers use
' them. DisplayNotifyBallonMessage lets other code show tray balloon messages.
Imports Microsoft.VisualBasic
Imports pRoMiSe_ManageData_Class
Imports NotifyIconEx.NotifyIconEx
Imports System.Drawing.SystemIcons

Module NotifyIconAndContextModule

    Public WithEvents nfiMain As New NotifyIconEx.NotifyIconEx
    Public ctmMain As ContextMenu
    Public WithEvents mniRestoreWindow As New MenuItem
    Public WithEvents mniImportData As New MenuItem
    Public WithEvents mniExportData As New MenuItem
    Public WithEvents mniMainProgramExit As New MenuItem

    Public Sub SetMainNotifyAndContextMenu()
        ' NotifyIcon 
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim st As System.IO.Stream
        Const TrayIconName As String = "pRoMiSe_ManageData.TrayIcon.ico"
        ' The name must match the embedded resource's full manifest name. If it does not, the
        ' stream is Nothing and creating the Icon throws, which main's outer Catch reports.
        st = asm.GetManifestResourceStream(TrayIconName)
        nfiMain.Icon = New System.Drawing.Icon(st)
        nfiMain.Visible = True
        nfiMain.Text = "pRoMiSe Manage Data"

        ' ContextMenu
        ctmMain = New ContextMenu
        ctmMain.MenuItems.Add(mniRestoreWindow)
        ctmMain.MenuItems.Add(mniImportData)
        ctmMain.MenuItems.Add(mniExportData)
        ' A "-" caption adds a separator line between the data items and Exit.
        ctmMain.MenuItems.Add("-")
        ctmMain.MenuItems.Add(mniMainProgramExit)

        ' MenuItems
        mniRestoreWindow.Text = "Restore Window..."
        mniImportData.Text = "Import Data"
        mniExportData.Text = "Export Data"
        mniMainProgramExit.Text = "Exit"

        nfiMain.ContextMenu = ctmMain
    End Sub

    ''' <summary>
    ''' Visible is set first because the form may be hidden while only the tray icon shows; Activate
    ''' and BringToFront then bring it to the foreground.
    ''' </summary>
    Private Sub RestoreMainWindow()
        mainManageData.Visible = True
        mainManageData.Activate()
        mainManageData.BringToFront()
    End Sub

    Private Sub nfiMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nfiMain.DoubleClick
        RestoreMainWindow()
    End Sub

    ''' <summary>
    ''' Closing the main form ends Application.Run in main, which then hides the icon and closes the
    ''' connection.
    ''' </summary>
    Private Sub mniMainProgramExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniMainProgramExit.Click
        mainManageData.Close()
    End Sub

    Private Sub mniExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniExportData.Click
        ' Using disposes the modal wizard once ShowDialog returns.
        Using frmExportWizz As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.ExportDataWizzard)
            frmExportWizz.ShowDialog()
        End Using
    End Sub

    Private Sub mniImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniImportData.Click
        ' Import progress is shown in the main form's controls, which were captured in main.
        ' ProgramCommandData.None is passed as the command.
        Call ExecuteImportDataProcess(grbProgressData, lblDisplayProgressData, pgbDisplayProgressData, ProgramCommandData.None)
    End Sub

    Private Sub mniRestoreWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniRestoreWindow.Click
        RestoreMainWindow()
    End Sub

    Public Sub DisplayNotifyBallonMessage(ByVal message As String, ByVal icon As NotifyIconEx.NotifyIconEx.NotifyInfoFlags, ByVal displayTime As Integer)
        ' The application's product name is the balloon title; icon and displayTime pass straight
        ' through to NotifyIconEx.
        nfiMain.ShowBalloon(System.Windows.Forms.Application.ProductName, message, icon, displayTime)
    End Sub

End Module
