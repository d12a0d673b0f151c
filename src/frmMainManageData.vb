' Runs the main window of a data-transfer tool that works as either a branch or a head-quarter
' program, depending on the shared programType setting. The constructor sets which menu items and
' toolbar buttons show, using the centralize mode, the login region and computer, and a table of
' shops loaded for the branch. Toolbar and menu clicks go to small Process routines, which either
' open a modal form or run an import or export module routine synchronously with shared progress
' controls. Language switching stores the chosen language id and then rebuilds every caption
' through SetTextInControl.
Imports pRoMiSe_ManageData_Class
Imports MySql.Data.MySqlClient

Public Class frmMainManageData
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the shops in the login region that have a database at a terminal. A branch fills it in
    ''' the constructor; any other program type gets an empty table.
    ''' ProcessExportConfigDataToEachTerminal later passes it to the export routine.
    ''' </summary>
    Private dtShopHasDBToTerminal As DataTable

    ''' <summary>
    ''' Toolbar actions are matched by a button's position in tlbManageData.Buttons, not by the
    ''' button object, so these values must track the designer's button order. Indices 5 and 8 have
    ''' no constant and reach Case Else in tlbManageData_ButtonClick.
    ''' </summary>
    Private Const TOOLBARINDEX_EXPORTDATA As Integer = 0
    Private Const TOOLBARINDEX_IMPORTDATA As Integer = 1
    Private Const TOOLBARINDEX_TRANSFERDATAFROMBRANCH As Integer = 2
    Private Const TOOLBARINDEX_IMPORTDATAFROMSENDFOLDER As Integer = 3
    Private Const TOOLBARINDEX_COPYEXPORTDATATOREGIONFOLDER As Integer = 4
    Private Const TOOLBARINDEX_TRANSFERLOGREPORT As Integer = 6
    Private Const TOOLBARINDEX_EXPORTTOEACHTERMINAL As Integer = 7
    Private Const TOOLBARINDEX_EXIT As Integer = 9

    Private TData As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.BackColor = Color.Lavender
        ' The title suffix set here is replaced when SetTextInControl rebuilds the whole title
        ' from language text at the end of the constructor.
        Select Case programType
            Case ProgramFor.Branch
                Me.Text &= " (Branch)"
                mniCreateSQLFileToRegion.Visible = False
            Case ProgramFor.HeadQuarter
                Me.Text &= " (Head Quarter)"
                mniCreateSQLFileToRegion.Visible = True
        End Select
        lblManageDataVersion.Text = "Manage Data DLL Version = 6.3.0.3"

        ' The two buttons for transferring from a branch and importing from the send folder show
        ' only in centralize mode.
        If Not isCentralizeMode Then
            tlbManageData.Buttons(TOOLBARINDEX_TRANSFERDATAFROMBRANCH).Visible = False
            tlbManageData.Buttons(TOOLBARINDEX_IMPORTDATAFROMSENDFOLDER).Visible = False
        Else
            tlbManageData.Buttons(TOOLBARINDEX_TRANSFERDATAFROMBRANCH).Visible = True
            tlbManageData.Buttons(TOOLBARINDEX_IMPORTDATAFROMSENDFOLDER).Visible = True
        End If

        ' For a branch, the per-terminal export button shows only when the region has at least one
        ' shop with a terminal database and this computer is not one that
        ' IsComputerAccessShopInRegion reports as accessing a shop in the region. With zero rows,
        ' or on head quarter, it stays hidden.
        If programType = ProgramFor.Branch Then
            'Get the list of shop that this terminal have permission to export config data
            'ดูว่า ร้านที่เครื่องนี้เข้าถึง มีเครื่องไหนบ้างเข้าถึงได้
            dtShopHasDBToTerminal = clsListRegion.ListShopInRegionHasDatabaseAtTerminal(manageConn, LoginRegionID)
            If dtShopHasDBToTerminal.Rows.Count > 0 Then
                If clsListRegion.IsComputerAccessShopInRegion(manageConn, LoginRegionID, LoginComputerID) Then
                    tlbManageData.Buttons(TOOLBARINDEX_EXPORTTOEACHTERMINAL).Visible = False
                Else
                    tlbManageData.Buttons(TOOLBARINDEX_EXPORTTOEACHTERMINAL).Visible = True
                End If
            Else
                tlbManageData.Buttons(TOOLBARINDEX_EXPORTTOEACHTERMINAL).Visible = False
            End If
        Else
            ' An empty table gives ProcessExportConfigDataToEachTerminal a non-null value to pass
            ' even when no shops were loaded.
            dtShopHasDBToTerminal = New DataTable
            tlbManageData.Buttons(TOOLBARINDEX_EXPORTTOEACHTERMINAL).Visible = False
        End If
        SetTextInControl()
    End Sub

    Private Sub ProcessExportSelectedData()
        Dim frmExportData As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.ExportDataWizzard)
        frmExportData.ShowDialog()
    End Sub
    Private Sub ProcessExportSelectedProduct()
        Dim frmExportSelectedProduct As New frmExportDataSelectedProduct
        frmExportSelectedProduct.ShowDialog()
    End Sub
    ''' <summary>
    ''' Clears the shared retryMode flag before the import so it starts as a fresh import. The
    ''' import runs on the UI thread, so the form's own progress group is shown only while it runs.
    ''' The progress controls passed in are the shared ones from GlobalVariable, not this form's
    ''' group.
    ''' </summary>
    Private Sub ProcessImportData()
        retryMode = False
        lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(2, 23, "Prepare for import data ")
        grbDisplayDataProgress.Visible = True
        ExecuteImportDataProcess(GlobalVariable.grbProgressData, GlobalVariable.lblDisplayProgressData, GlobalVariable.pgbDisplayProgressData, ProgramCommandData.None)
        lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(2, 24, "Import Data Finish.")
        grbDisplayDataProgress.Visible = False
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcessImportData, but runs the send-folder import used in
    ''' centralize mode and uses its own prepare and finish texts.
    ''' </summary>
    Private Sub ProcessImportDataFromSendFolderForCentralizeMode()
        retryMode = False
        lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(2, 25, "Prepare for import data to branch ")
        grbDisplayDataProgress.Visible = True
        ExecuteImportDataFromSendFolderProcess(GlobalVariable.grbProgressData, GlobalVariable.lblDisplayProgressData, GlobalVariable.pgbDisplayProgressData, ProgramCommandData.None)
        lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(2, 26, "Import Data To Each Branch Finish.")
        grbDisplayDataProgress.Visible = False

    End Sub
    Private Sub ProcessDirectTransferDataFromBranch()
        Dim frmExportData As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.TransferDataDirectLink)
        frmExportData.ShowDialog()
    End Sub
    Private Sub ProcessSetSynchronizeDataSchedule()
        Dim frmSetSchedule As New frmSetScheduleSynchronizeData
        frmSetSchedule.ShowDialog()
    End Sub
    Private Sub ProcessViewTransferReport()
        Dim frmSelectReport As New frmSelectTransferReport
        frmSelectReport.ShowDialog()
    End Sub
    Private Sub ProcessCopyExportDataToRegionFolder()
        Dim frmSaveFileToRegion As New frmSaveExportFileToRegionFolder(frmSaveExportFileToRegionFolder.DisplayFormType.CopyFileToEachRegion)
        frmSaveFileToRegion.ShowDialog()
    End Sub
    ''' <summary>
    ''' Exports config data to each terminal for the shops loaded into dtShopHasDBToTerminal at
    ''' construction. Shops added after the form opened are not included. After the export it sets
    ''' the finish text and hides the form's progress group.
    ''' </summary>
    Private Sub ProcessExportConfigDataToEachTerminal()
        TransferImportExportModule.ExecuteExportConfigDataToEachTerminalProcess(dtShopHasDBToTerminal, GlobalVariable.grbProgressData, GlobalVariable.lblDisplayProgressData, GlobalVariable.pgbDisplayProgressData)
        lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(2, 27, "Export Data To Each Terminal Finish.")
        grbDisplayDataProgress.Visible = False

    End Sub

    Private Sub mniAboutProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniAboutProgram.Click

    End Sub

    Private Sub tlbManageData_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbManageData.ButtonClick
        ' IndexOf returns the clicked button's position. For example, the button at position 7
        ' runs the per-terminal export, and a button at an unmapped position such as 5 shows its
        ' index in a message box.
        Select Case tlbManageData.Buttons.IndexOf(e.Button)
            Case TOOLBARINDEX_EXPORTDATA
                ProcessExportSelectedData()
            Case TOOLBARINDEX_IMPORTDATA
                ProcessImportData()
            Case TOOLBARINDEX_TRANSFERDATAFROMBRANCH
                ProcessDirectTransferDataFromBranch()
            Case TOOLBARINDEX_IMPORTDATAFROMSENDFOLDER
                ProcessImportDataFromSendFolderForCentralizeMode()
            Case TOOLBARINDEX_TRANSFERLOGREPORT
                ProcessViewTransferReport()
            Case TOOLBARINDEX_COPYEXPORTDATATOREGIONFOLDER
                ProcessCopyExportDataToRegionFolder()
            Case TOOLBARINDEX_EXPORTTOEACHTERMINAL
                ProcessExportConfigDataToEachTerminal()

            Case TOOLBARINDEX_EXIT
                Me.Close()
            Case Else
                Dim localIndex As Integer = tlbManageData.Buttons.IndexOf(e.Button)
                MessageBox.Show("This Button's index = " & localIndex)
        End Select

    End Sub

    Private Sub mniExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniExportData.Click
        ProcessExportSelectedData()

    End Sub

    Private Sub mniImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniImportData.Click
        ProcessImportData()

    End Sub


    Private Sub mniExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniExit.Click
        Me.Close()

    End Sub

    Private Sub mniSetSynchronizeSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniSetSynchronizeSchedule.Click
        ProcessSetSynchronizeDataSchedule()

    End Sub


    Private Sub frmMainManageData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only language ids 1 and 2 change the menu checks. Any other value leaves them as they
        ' were.
        Select Case langManageData.POSLangID
            Case 1
                mniLang1.Checked = True
                mniLang2.Checked = False
            Case 2
                mniLang1.Checked = False
                mniLang2.Checked = True
        End Select
        SetTextInControl()

    End Sub
    Private Sub frmMainManageData_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing hides the form rather than leaving it minimized on the taskbar.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub
    Private Sub mniPreference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniPreference.Click
        ' Using disposes the preference form when its dialog closes. The other dialogs opened in
        ' this class are not wrapped this way.
        Using frmSetPreferenceSetting As New frmSetPreference
            frmSetPreferenceSetting.ShowDialog()
        End Using
    End Sub

    Private Sub mniSetDataTypeGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniSetDataTypeGroup.Click
        Dim frmSetDataTypeGroupForm As New frmSetDataTypeGroup
        frmSetDataTypeGroupForm.ShowDialog()
    End Sub

    Private Sub xcmdTestAutoExportToBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdTestAutoExportToBranch.Click
        Dim strMsg As String = ""
        ' Declaring the array with upper bound -1 creates an empty DataSet array. If the export
        ' call leaves it empty, the loop below runs zero times.
        Dim arrExportData(-1) As DataSet
        GlobalVariable.clsImportExportData.AutoExportRedeemRewardPointDataToHQ(manageConn, LoginRegionID, arrExportData, strMsg)

        Dim dsExportDataToBranch As DataSet
        Dim connBranch As MySqlConnection

        ' Opens a branch connection to a fixed database name on HOST. Each exported set is
        ' imported there, then marked at head quarter.
        connBranch = manageDBUtil.EstablishConnection(HOST, "shabu_torronex")

        For I As Integer = 0 To arrExportData.Length - 1

            ' Only a copy goes to the branch import, so arrExportData(I) stays as it was when it
            ' is passed to AutoSetDataInDataSetExportToBranchAtHQ on the next call.
            dsExportDataToBranch = arrExportData(I).Copy
            GlobalVariable.clsImportExportData.AutoImportDataSetToBranch(connBranch, dsExportDataToBranch, strMsg)

            GlobalVariable.clsImportExportData.AutoSetDataInDataSetExportToBranchAtHQ(manageConn, arrExportData(I), strMsg)
        Next
        connBranch.Close()
    End Sub

    Private Sub xcmdTestAutoExportToHQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdTestAutoExportToHQ.Click
        Dim strMsg As String = ""
        Dim arrExportData(-1) As DataSet
        Dim isTestDeatilCollection As Boolean = False

        ' With the flag False, the export fills arrExportData. With it True, one Members table for
        ' id 4 is imported directly into manageConn instead, arrExportData stays empty and the
        ' loop below does nothing.
        If isTestDeatilCollection = False Then
            GlobalVariable.clsImportExportData.AutoExportRedeemRewardPointDataToHQ(manageConn, LoginRegionID, arrExportData, strMsg)
        Else
            'Test
            Dim objDT As DataTable
            Dim objImportLog As New ImportLogMySQLClass
            Dim objDS As New DataSet
            objDT = objImportLog.TestGetMember(manageConn, 4)
            objDT.TableName = "Members"
            objDS.Tables.Add(objDT)

            GlobalVariable.clsImportExportData.DirectImportDataSetToDatabase(manageConn, ProgramFor.Branch, TransferDirection.SendFile, objDS, strMsg)
            'Test
        End If

        Dim connHQ As MySqlConnection

        ' Each exported set is imported into the fixed head-quarter database and then marked at
        ' the branch through manageConn. Unlike the other test handlers, the same DataSet instance
        ' is passed to both calls, with no copy.
        connHQ = manageDBUtil.EstablishConnection(HOST, "eat_torronex")

        For I As Integer = 0 To arrExportData.Length - 1
            GlobalVariable.clsImportExportData.AutoImportDataSetToHQ(connHQ, arrExportData(I), strMsg)
            GlobalVariable.clsImportExportData.AutoSetDataInDataSetExportToHQAtBranch(manageConn, arrExportData(I), strMsg)
        Next
        connHQ.Close()

    End Sub
    ''' <summary>
    ''' Sleeps one second per pass and exits after the third pass, so each call adds 3 to TData and
    ''' takes about three seconds. Any exception is written to the debug output and not rethrown.
    ''' </summary>
    Private Sub TRun()
        Try
            Dim I As Integer
            Do
                System.Threading.Thread.Sleep(1000)
                TData += 1
                Debug.WriteLine(" : " & TData)
                I += 1

                If I = 3 Then Exit Do
            Loop
        Catch ex As Exception
            Debug.WriteLine("Unexpected error in thread " & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub mniCreateSQLFileToRegion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniCreateSQLFileToRegion.Click
        ' Opens the same region-folder form as the copy action, but in its mode for creating an
        ' SQL file from the master file. In the constructor this menu item is shown only for head
        ' quarter.
        Dim frmSaveFileToRegion As New frmSaveExportFileToRegionFolder(frmSaveExportFileToRegionFolder.DisplayFormType.CrateSQLFileFromMasterFile)
        frmSaveFileToRegion.ShowDialog()
    End Sub

    Private Sub xcmdTestSyncDataToHQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdTestSyncDataToHQ.Click
        Dim strMsg As String = ""
        Dim arrExportData(-1) As DataSet


        ' Fills arrExportData with the sync data for the login region. Each set is then copied
        ' into the database opened below and marked as synced on manageConn. The copy keeps the
        ' original unchanged for the success update.
        GlobalVariable.clsImportExportData.SyncData_ExportDataToDataSet(manageConn, LoginRegionID, arrExportData, strMsg)


        Dim connHQ As MySqlConnection
        Dim dsExportDataToHQ As DataSet

        connHQ = manageDBUtil.EstablishConnection(HOST, "d252")

        For I As Integer = 0 To arrExportData.Length - 1
            dsExportDataToHQ = arrExportData(I).Copy
            GlobalVariable.clsImportExportData.SyncData_ImportDataSetToDatabase(connHQ, dsExportDataToHQ, strMsg)
            GlobalVariable.clsImportExportData.SyncData_UpdateSuccessSyncData(manageConn, arrExportData(I), strMsg)
        Next
        connHQ.Close()
    End Sub

    Private Sub xcmdTestExportEachTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdTestExportEachTerminal.Click
        GlobalVariable.clsImportExportData.ExportConfigTableToEachTerminal(manageConn, 4)
    End Sub

    ''' <summary>
    ''' Every caption comes from GetLanguageText with section 2, an item number and English text, so
    ''' the current langManageData.POSLangID decides the language. Item numbers 1 to 22 are used
    ''' here, and 23 to 27 are used by the progress messages above. The separator keeps a literal
    ''' "-".
    ''' </summary>
    Private Sub SetTextInControl()
        mnuTransferData.Text = langManageData.GetLanguageText(2, 1, "Transfer &Data")
        mniExportData.Text = langManageData.GetLanguageText(2, 2, "&Export Data")
        mniImportData.Text = langManageData.GetLanguageText(2, 3, "&Import Data")
        mniCreateSQLFileToRegion.Text = langManageData.GetLanguageText(2, 4, "Create SQL File To Region")
        mniSeparator1.Text = "-"
        mniExit.Text = langManageData.GetLanguageText(2, 5, "Exit")
        mniManageDataTool.Text = langManageData.GetLanguageText(2, 6, "&Tool")

        mniSetSynchronizeSchedule.Text = langManageData.GetLanguageText(2, 7, "&Synchronize Data Schedule")
        mniPreference.Text = langManageData.GetLanguageText(2, 8, "&Preference")
        mniSetDataTypeGroup.Text = langManageData.GetLanguageText(2, 9, "Set DataType Group")
        mniSwitchLanguage.Text = langManageData.GetLanguageText(2, 10, "Language")

        mniLang1.Text = langManageData.GetLanguageText(2, 11, "English")
        mniLang2.Text = langManageData.GetLanguageText(2, 12, "Thai")

        tbbExportData.Text = langManageData.GetLanguageText(2, 13, "Export Data")
        tbbImportData.Text = langManageData.GetLanguageText(2, 14, "Import Data")
        tbbTransferDataFromBranch.Text = langManageData.GetLanguageText(2, 15, "Transfer From Branch")
        tbbImportDataFromSendFolder.Text = langManageData.GetLanguageText(2, 16, "Import Branch")
        tbbSaveExportFileToRegion.Text = langManageData.GetLanguageText(2, 17, "File To Region")
        tbbTransferLog.Text = langManageData.GetLanguageText(2, 18, "Log Report")
        tbbExportToEachTerminal.Text = langManageData.GetLanguageText(2, 19, "To Terminal")

        Me.Text = langManageData.GetLanguageText(2, 20, "pRoMiSe Manage Data")
        ' The title is rebuilt from item 20 plus a translated branch or head-quarter suffix. A
        ' programType other than these two leaves only the base title.
        Select Case programType
            Case ProgramFor.Branch
                Me.Text &= " " & langManageData.GetLanguageText(2, 21, "(Branch)")
            Case ProgramFor.HeadQuarter
                Me.Text &= " " & langManageData.GetLanguageText(2, 22, "(Head Quarter)")
        End Select

    End Sub

    Private Sub mniLang1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniLang1.Click
        SwitchLangageData(1)
    End Sub

    Private Sub mniLang2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniLang2.Click
        SwitchLangageData(2)
    End Sub
    ''' <summary>
    ''' Any langID other than 1 checks the second language item. POSLangID is set before the two
    ''' refresh calls so that their lookups use the new language.
    ''' </summary>
    Private Sub SwitchLangageData(ByVal langID As Integer)
        If langID = 1 Then
            mniLang1.Checked = True
            mniLang2.Checked = False
        Else
            mniLang1.Checked = False
            mniLang2.Checked = True
        End If
        langManageData.POSLangID = langID
        SetLabelTextByLanguage()
        SetTextInControl()

    End Sub
End Class
