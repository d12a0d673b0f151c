' Loads the UI language for the manage-data screens from the profile and fills the public caption
' strings that forms read for their controls. InitialLanguageData works out the language ID and
' language folder from the profile and writes defaults back into it. It then loads
' LangManageData.xml into a new langManageData object and calls SetLabelTextByLanguage.
' SetLabelTextByLanguage needs langManageData to be set already, so InitialLanguageData must run
' before anything relies on the strText fields.
Imports AMS.Profile

Module TextInControl
    ''' <summary>
    ''' These captions stay Nothing until SetLabelTextByLanguage runs; frmSetPreference reads
    ''' strTextOK and strTextCancel for its buttons.
    ''' </summary>
    Public strTextOK As String
    Public strTextCancel As String
    Public strTextClose As String
    Public strTextNextStep As String
    Public strTextBackStep As String
    Public strTextApply As String

    Public strTextTransferDataGroupBox As String
    Public strTextExportDataGroupBox As String
    Public strTextAvailableExportDataType As String
    Public strTextSelectExportDataType As String
    Public strTextAvailableTransferDataType As String
    Public strTextSelectTransferDataType As String

    Public strTextHeader_SetImportSchedule As String
    Public strTextHeader_SetExportSchedule As String

    Public strTextDataDescription As String
    Public strTextPrepareDataForExport As String

    Friend Sub InitialLanguageData(ByVal xmlProfile As AMS.Profile.Xml)
        ' An empty ID is written back to the profile as "1" for later runs, but the local value
        ' stays empty here, fails IsNumeric below and becomes 1 the same way.
        Dim strProgramLangID As String = xmlProfile.GetValue("ManageDataSetting", "ManageDataLangID", "")
        If strProgramLangID = "" Then
            Call xmlProfile.SetValue("ManageDataSetting", "ManageDataLangID", "1")
        End If

        If Not IsNumeric(strProgramLangID) Then
            ' Any non-numeric ID, such as "abc", falls back to 1, which is converted implicitly to
            ' the string "1" before CInt.
            strProgramLangID = 1
        End If
        Dim intProgramLangID As Integer = CInt(strProgramLangID)

        Dim booLoadLanguageFromManageData As Boolean = True

        Dim strProgramLanguageFolder As String
        strProgramLanguageFolder = xmlProfile.GetValue("ManageDataSetting", "ManageDataLanguageFolder", "")
        ' With no folder under ManageDataSetting, the FrontDataSetting folder is used and then
        ' stored under ManageDataSetting, where later runs find it.
        If strProgramLanguageFolder = "" Then
            booLoadLanguageFromManageData = False
            strProgramLanguageFolder = xmlProfile.GetValue("FrontDataSetting", "ProgramLanguageFolder", "")
        End If

        ' If neither setting holds a folder, the current working directory with a trailing
        ' separator is used.
        If strProgramLanguageFolder = "" Then
            strProgramLanguageFolder = System.Environment.CurrentDirectory + System.IO.Path.DirectorySeparatorChar
        End If

        If Not booLoadLanguageFromManageData Then
            Call xmlProfile.SetValue("ManageDataSetting", "ManageDataLanguageFolder", strProgramLanguageFolder)
        End If


        ' The language file name is fixed; only the folder comes from the profile or the working
        ' directory.
        Dim strLanguageFilePath As String = strProgramLanguageFolder & System.IO.Path.DirectorySeparatorChar & "LangManageData.xml"

        Dim strErr As String = ""
        ' A new object is created on every call and replaces any earlier one.
        langManageData = New POSLangFunction.POSLangFunctionV6

        ' A failed load is ignored and strErr is not read afterwards, so execution continues to
        ' set the ID and the captions.
        If Not langManageData.SetLanguageFromXMLFile(strLanguageFilePath, strErr) Then
            '--- ถ้ามีปัญหา ก็ใช้ ข้อความภาษาอังกฤษตามปกติ
        End If

        ' The ID is set after the file is loaded and before any text is read, because every
        ' GetLanguageText call below depends on it.
        langManageData.POSLangID = intProgramLangID
        Call SetLabelTextByLanguage()
    End Sub

    Friend Sub SetLabelTextByLanguage()
        ' Every caption comes from section 1, IDs 1 to 16 in order, and the third argument is the
        ' English default text.
        strTextOK = langManageData.GetLanguageText(1, 1, "Ok")
        strTextCancel = langManageData.GetLanguageText(1, 2, "Cancel")
        strTextClose = langManageData.GetLanguageText(1, 3, "Close")
        strTextNextStep = langManageData.GetLanguageText(1, 4, ">>  Next")

        strTextBackStep = langManageData.GetLanguageText(1, 5, "<<  Back")
        strTextApply = langManageData.GetLanguageText(1, 6, "Apply")

        strTextExportDataGroupBox = langManageData.GetLanguageText(1, 7, "Export Data")
        strTextTransferDataGroupBox = langManageData.GetLanguageText(1, 8, "Transfer Data")
        strTextAvailableExportDataType = langManageData.GetLanguageText(1, 9, "Data Can Export")
        strTextSelectExportDataType = langManageData.GetLanguageText(1, 10, "Selected Data to be Exported")

        strTextAvailableTransferDataType = langManageData.GetLanguageText(1, 11, "Data Can Transfer From Branch")
        strTextSelectTransferDataType = langManageData.GetLanguageText(1, 12, "Selected Data to be Transfered from Branch")

        strTextHeader_SetImportSchedule = langManageData.GetLanguageText(1, 13, "Set Import Data Schedule")
        strTextHeader_SetExportSchedule = langManageData.GetLanguageText(1, 14, "Set Export Data Schedule")

        strTextPrepareDataForExport = langManageData.GetLanguageText(1, 15, "Prepare for Export Data")
        strTextDataDescription = langManageData.GetLanguageText(1, 16, "Data Description")
    End Sub

End Module
