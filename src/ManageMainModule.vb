' Starts the data import/export manager: it reads its settings from an XML profile next to the
' executable, fills module-level globals with them, and fills in defaults for missing or blank
' values. It then opens the database connection and builds the import/export processing object
' from those globals. Next it creates the main form, puts the tray icon up, and runs the message
' loop until the form closes. The tray module relies on the progress controls stored here, so main
' must assign them before Application.Run.
Imports Microsoft.VisualBasic
Imports AMS.Profile
Imports POSMySQL.POSControl
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports MySql.Data.MySqlClient
Imports pRoMiSe_ManageData_Class

Module ManageMainModule
    <STAThread()> _
    Public Sub main()
        Try
            Application.EnableVisualStyles()
            Application.DoEvents()
            userExportMode = ExportMode.Normal
            xmlProfile = New Xml()
            ' The manage-data profile is preferred and the front-end profile is the fallback; if
            ' neither file exists the path goes back to the manage-data name, which is then passed
            ' to CheckAndCreateXMLSettingConfig.
            Dim strProfilePath As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "pRoMiSeManageDataSetting.xml"
            If Not File.Exists(strProfilePath) Then
                strProfilePath = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "pRoMiSeFrontRes.xml"
                If Not File.Exists(strProfilePath) Then
                    strProfilePath = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "pRoMiSeManageDataSetting.xml"
                End If
            End If
            pRoMiSeExportImportDataProcess.CheckAndCreateXMLSettingConfig(strProfilePath)
            xmlProfile.Name = strProfilePath
            IPAddress = Trim(xmlProfile.GetValue("FrontDataSetting", "IPAddress", "192.168.0.1"))
            DBName = Trim(xmlProfile.GetValue("FrontDataSetting", "DBName", "promise"))
            ' Unlike the other text settings, this value is not trimmed; a stored 0 is replaced
            ' with 1 further down.
            LoginComputerID = xmlProfile.GetValue("FrontDataSetting", "ComputerID", 1)
            LoginRegionID = CInt(xmlProfile.GetValue("ManageDataSetting", "RegionID", "1"))
            strMySQLDumpPath = Trim(xmlProfile.GetValue("ManageDataSetting", "MySQLDumpPath", "C:\mysql\bin\mysqldump"))
            strManageDataDirectory = Trim(xmlProfile.GetValue("ManageDataSetting", "ExchangeDirectory", "C:\pRoMiSeData\"))
            ' "2" selects Advance. "1", any other number such as "3", and non-numeric text all
            ' give Normal; non-numeric text keeps the Normal value set at the start of main.
            Dim strExportDataMode As String = xmlProfile.GetValue("ManageDataSetting", "ExportDataMode", "1")
            If IsNumeric(strExportDataMode) Then
                Select Case CInt(strExportDataMode)
                    Case 1
                        userExportMode = ExportMode.Normal
                    Case 2
                        userExportMode = ExportMode.Advance
                    Case Else
                        userExportMode = ExportMode.Normal
                End Select
            End If
            ' The empty default makes a missing key non-numeric, so it falls to 60 days and that
            ' value is written back into the profile.
            Dim tmpMaxDayInBackup As String = xmlProfile.GetValue("ManageDataSetting", "MaxFileDayInBackup", "")
            If IsNumeric(tmpMaxDayInBackup) Then
                maxFileDayInBackupFolder = CInt(tmpMaxDayInBackup)
            Else
                maxFileDayInBackupFolder = 60
                xmlProfile.SetValue("ManageDataSetting", "MaxFileDayInBackup", maxFileDayInBackupFolder)
            End If
            ' Centralize mode is read only for the HeadQuarter build. It is true only when the
            ' stored value is exactly numeric 1, so "0", "2" or text all give False.
            If programType = ProgramFor.HeadQuarter Then
                Dim tmpCentralizeMode As String = xmlProfile.GetValue("ManageDataSetting", "CentralizeMode", "0")
                If IsNumeric(tmpCentralizeMode) Then
                    Dim intCentralizeMode As Integer = CInt(tmpCentralizeMode)
                    If intCentralizeMode = 1 Then
                        isCentralizeMode = True
                    Else
                        isCentralizeMode = False
                    End If
                Else
                    isCentralizeMode = False
                End If
            Else
                isCentralizeMode = False
            End If

            ' Blank values that survive the reads are reset here. The blank-DBName fallback is
            ' "POS", while the default passed to GetValue above is "promise".
            If Trim(IPAddress) = "" Then IPAddress = "192.168.0.1"
            If Trim(DBName) = "" Then DBName = "POS"
            If LoginRegionID = 0 Then LoginRegionID = 1
            If LoginComputerID = 0 Then LoginComputerID = 1
            If Trim(strMySQLDumpPath) = "" Then strMySQLDumpPath = "C:\mysql\bin\mysqldump"
            If Trim(strManageDataDirectory) = "" Then strManageDataDirectory = "C:\pRoMiSeData\"


            strCurrentDirectory = System.Environment.CurrentDirectory & System.IO.Path.DirectorySeparatorChar

            Call TextInControl.InitialLanguageData(xmlProfile)
            bolExportDataWorking = False
            bolImportDataWorking = False
            manageDBUtil = New CDBUtil()
            ' If the connection fails the error is shown and main returns before any form or tray
            ' icon is created.
            Try
                manageConn = manageDBUtil.EstablishConnection(IPAddress, DBName)
            Catch ex As Exception
                MessageBox.Show("Can not establish connection to database." + vbLf + ex.ToString(), "Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' The local ProgramFor value is converted to the class library's enum of the same
            ' name. A programType matching neither case leaves the enum's default value.
            Dim manageProgramFor As pRoMiSe_ManageData_Class.ProgramFor
            Select Case programType
                Case ProgramFor.HeadQuarter
                    manageProgramFor = pRoMiSe_ManageData_Class.ProgramFor.HeadQuarter
                Case ProgramFor.Branch
                    manageProgramFor = pRoMiSe_ManageData_Class.ProgramFor.Branch
            End Select
            clsImportExportData = New pRoMiSeExportImportDataProcess(IPAddress, DBName, LoginRegionID, LoginComputerID, strManageDataDirectory, strCurrentDirectory, maxFileDayInBackupFolder, manageProgramFor)
            ' Centralization is set as a property after construction, since the constructor takes
            ' no mode argument.
            If isCentralizeMode = True Then
                clsImportExportData.ManageDataType = pRoMiSe_ManageData_Class.ManageDataTypeMode.Centralization
            End If
            clsListRegion = New ListRegionMySQL()
            clsImportExportReportSQL = New ListImportExportFileInFolderAndImportDetailMySQL()
            clsTransferDataTypeSQL = New TransferDataTypeSettingMySQL()
            mainManageData = New frmMainManageData()
            SetMainNotifyAndContextMenu()
            ' The form's progress controls are kept in globals so the tray's Import Data item can
            ' report progress on the main form.
            grbProgressData = mainManageData.grbDisplayDataProgress
            lblDisplayProgressData = mainManageData.lblDataProgress
            pgbDisplayProgressData = mainManageData.pgbDataProgress
            ' This call blocks until mainManageData closes, for example through the tray Exit
            ' item. Only after that are the icon hidden and the connection closed.
            Application.Run(mainManageData)
            ' Taken out of the tray while the display is still open.
            nfiMain.Visible = False
            manageConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module
