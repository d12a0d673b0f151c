' Runs import and export jobs for the data-management UI and reports each outcome in a
' notification balloon. Both import routines share the flag bolImportDataWorking, so a call made
' while either import is running returns at once. Each import shows an optional group box, hands
' the label and progress bar to clsImportExportData, clears the flag, moves BAK files to the
' backup folder and hides the box. The terminal export loops over shops with the same label and
' bar. SetDisplayProgress updates a label and bar that may be Nothing, and
' ReturnExportDataStringForProgressbar builds the localized "Generate ... data for ..." text.
Imports pRoMiSe_ManageData_Class

Module TransferImportExportModule

    Public Sub ExecuteImportDataProcess(ByVal grbDisplay As GroupBox, _
                                               ByVal lblDisplay As Label, _
                                               ByVal pgbDisplay As ProgressBar, _
                                               ByVal fromCommand As ProgramCommandData)
        ' The flag is shared with the send-folder import, so neither import starts while the other
        ' is running; a skipped call shows and reports nothing.
        If bolImportDataWorking = True Then
            Exit Sub
        End If

        bolImportDataWorking = True
        Try
            ' Only the group box is checked here; the label and progress bar are handed to the
            ' import as they are.
            If Not grbDisplay Is Nothing Then
                grbDisplay.Visible = True
            End If
            ' A False result shows the error balloon and True shows the success balloon; the texts
            ' come from langManageData group 3, with the English wording as the third argument.
            If clsImportExportData.ImportDataFromReceiveFolder(-1, _
                                       lblDisplay, _
                                      pgbDisplay, _
                                      fromCommand) = False Then
                DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                                          94, _
                                                                          "Import Data Is Not Complete. Please Check Error Log."), _
                                                                          NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Error, _
                                                                          500)
            Else
                DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                                          95, _
                                                                          "Import Data Success."), _
                                                                          NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, _
                                                                          500)
            End If
        Finally
            ' Cleared also when the import throws, so that later imports still run.
            bolImportDataWorking = False
        End Try

        ' Runs after the flag is cleared, whatever the import result. If the import throws, the
        ' exception leaves through Finally, so this move and the hiding below are skipped.
        clsImportExportData.MoveBAKFileFromSendReceiveToBackupFolder(strManageDataDirectory)

        If Not grbDisplay Is Nothing Then
            grbDisplay.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as ExecuteImportDataProcess, but it calls
    ''' ImportDataFromSendFolderCentralizeMode, also passes IPAddress and DBName, and uses message
    ''' texts 96 and 97.
    ''' </summary>
    Public Sub ExecuteImportDataFromSendFolderProcess(ByVal grbDisplay As GroupBox, _
                                               ByVal lblDisplay As Label, _
                                               ByVal pgbDisplay As ProgressBar, _
                                               ByVal fromCommand As ProgramCommandData)
        If bolImportDataWorking = True Then
            Exit Sub
        End If

        bolImportDataWorking = True
        Try
            If Not grbDisplay Is Nothing Then
                grbDisplay.Visible = True
            End If
            If clsImportExportData.ImportDataFromSendFolderCentralizeMode(-1, _
                                       lblDisplay, _
                                      pgbDisplay, _
                                      fromCommand, IPAddress, DBName) = False Then
                DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                                          96, _
                                                                          "Import Data To Each Branch Is Not Complete. Please Check Error Log."), _
                                                                          NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Error, _
                                                                          500)
            Else
                DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                                          97, _
                                                                          "Import Data To Each Branch Success."), _
                                                                          NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, _
                                                                          500)
            End If
        Finally
            bolImportDataWorking = False
        End Try

        clsImportExportData.MoveBAKFileFromSendReceiveToBackupFolder(strManageDataDirectory)

        If Not grbDisplay Is Nothing Then
            grbDisplay.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Either control may be Nothing and is then skipped; Refresh repaints it at once instead of
    ''' waiting for the message loop. The bar value must lie between the bar's Minimum and Maximum,
    ''' or setting it throws.
    ''' </summary>
    Public Sub SetDisplayProgress(ByVal lblDisplay As Label, _
                                  ByVal pgbDisplay As ProgressBar, _
                                  ByVal displayText As String, _
                                  ByVal displayBarValue As Integer)

        If Not lblDisplay Is Nothing Then
            lblDisplay.Text = displayText
            lblDisplay.Refresh()
        End If
        If Not pgbDisplay Is Nothing Then
            pgbDisplay.Value = displayBarValue
            pgbDisplay.Refresh()
        End If
    End Sub

    Public Function ReturnExportDataStringForProgressbar(ByVal dataTypeID As Integer, ByVal shopName As String) As String
        Dim strReturn As String
        Dim strDataTypeName As String

        ' -1 means no data type, so the name is empty. With the default texts and shop "Main", the
        ' result is "Generate  data for Main", with a double space.
        If dataTypeID = -1 Then
            strDataTypeName = ""
        Else
            ' This lookup takes the connection, unlike the one-argument form used when loading the
            ' list box.
            strDataTypeName = clsImportExportData.ReturnDataTypeName(manageConn, dataTypeID)
        End If
        strReturn = langManageData.GetLanguageText(3, 98, "Generate") & " " & strDataTypeName & " " & _
        langManageData.GetLanguageText(3, 99, "data for") & " " & shopName

        Return strReturn
    End Function

    ''' <summary>
    ''' Needs a table with ProductLevelName and ProductLevelID columns, one row per shop. Unlike the
    ''' group box, the label and bar are used without a Nothing check, so they must be supplied.
    ''' </summary>
    Public Sub ExecuteExportConfigDataToEachTerminalProcess(ByVal dtShopHasDBAtTerminal As DataTable, _
                                             ByVal grbDisplay As GroupBox, _
                                             ByVal lblDisplay As Label, _
                                             ByVal pgbDisplay As ProgressBar)
        Dim i As Integer
        Dim intMaxCount As Integer
        Dim bolExportAllComplete As Boolean

        If Not grbDisplay Is Nothing Then
            grbDisplay.Visible = True
        End If

        bolExportAllComplete = True
        intMaxCount = 0

        ' The bar ends full: with 3 shops, Maximum is 3 and Value goes 1, 2, 3, each set before
        ' that shop is exported. With no rows the loop is skipped and the success balloon still
        ' shows.
        pgbDisplay.Maximum = dtShopHasDBAtTerminal.Rows.Count

        For i = 0 To dtShopHasDBAtTerminal.Rows.Count - 1
            lblDisplay.Text = langManageData.GetLanguageText(3, 100, "Export Data To Terminal For Shop :") & " " & _
            dtShopHasDBAtTerminal.Rows(i).Item("ProductLevelName")
            lblDisplay.Refresh()

            intMaxCount += 1
            pgbDisplay.Value = intMaxCount
            pgbDisplay.Refresh()

            ' A failing shop only clears bolExportAllComplete; the loop carries on with the
            ' remaining shops, and a single balloon sums up the whole run.
            If clsImportExportData.ExportConfigTableToEachTerminal(manageConn, dtShopHasDBAtTerminal.Rows(i).Item("ProductLevelID")) = False Then
                bolExportAllComplete = False
            End If
        Next

        If bolExportAllComplete = False Then
            DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                              101, _
                                                              "Export Data To Each Terminal Is Not Complete. Please Check Error Log."), _
                                                              NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Error, _
                                                              500)
        Else
            DisplayNotifyBallonMessage(langManageData.GetLanguageText(3, _
                                                                      102, _
                                                                      "Export Data To Each Terminal Success."), _
                                                                      NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, _
                                                                      500)
        End If

        ' BAK files are moved whether or not every shop's export succeeded.
        clsImportExportData.MoveBAKFileFromSendReceiveToBackupFolder(strManageDataDirectory)

        If Not grbDisplay Is Nothing Then
            grbDisplay.Visible = False
        End If
    End Sub
End Module
