Imports MySql.Data.MySqlClient

''' <summary>
''' State shared by the whole program: the settings read at start, the open connection and the
''' helper classes created once in main.
''' </summary>
Module GlobalVariable
    Public langManageData As POSLangFunction.POSLangFunctionV6
    Public xmlProfile As AMS.Profile.Xml

    Public IPAddress As String
    Public DBName As String
    Public LoginComputerID As Integer
    Public LoginRegionID As Integer
    Public LoginStaffID As Integer
    Public strMySQLDumpPath As String
    Public strManageDataDirectory As String
    Public strCurrentDirectory As String
    Public maxFileDayInBackupFolder As Integer
    Public userExportMode As ExportMode
#If BRANCH Then
    Public programType As ProgramFor = ProgramFor.Branch
#Else
    Public programType As ProgramFor = ProgramFor.HeadQuarter
#End If
    Public isCentralizeMode As Boolean
    Public bolExportDataWorking As Boolean
    Public bolImportDataWorking As Boolean
    Public retryMode As Boolean
    ''' <summary>Prefix put before quoted text in SQL; MySQL needs none.</summary>
    Public strN As String = ""

    Public manageDBUtil As POSMySQL.POSControl.CDBUtil
    Public manageConn As MySqlConnection
    Public clsImportExportData As pRoMiSeExportImportDataProcess
    Public clsListRegion As ListRegionMySQL
    Public clsImportExportReportSQL As ListImportExportFileInFolderAndImportDetailMySQL
    Public clsTransferDataTypeSQL As TransferDataTypeSettingMySQL

    Public mainManageData As frmMainManageData
    Public grbProgressData As GroupBox
    Public lblDisplayProgressData As Label
    Public pgbDisplayProgressData As ProgressBar

    ''' <summary>The database server named in the settings file.</summary>
    Public ReadOnly Property HOST As String
        Get
            Return IPAddress
        End Get
    End Property
End Module
