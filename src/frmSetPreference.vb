' Defines the headquarters/branch and export-mode enumerations and a preference dialog that edits
' two manage-data settings in the shared xmlProfile. On load, the dialog sets its captions and
' then shows the backup day limit and the advanced-export checkbox read from the profile. OK
' validates both values, writes them back, and updates the shared maxFileDayInBackupFolder and
' userExportMode; Cancel closes without saving. The export mode is stored as "1" or "2" in the
' profile but as 0 or 1 in ExportMode.
Imports AMS.Profile

Public Enum ProgramFor
    HeadQuarter = 0
    Branch = 1
End Enum

Public Enum ExportMode
    Normal = 0
    Advance = 1
End Enum

Public Class frmSetPreference
    Private Sub frmSetPreference_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetTextInButton()
        ' This replaces the version caption set in SetTextInButton with one that ends in a fixed
        ' version number.
        lblManageDataVersion.Text = langManageData.GetLanguageText(3, 84, "Manage Data Class DLL Version") + " = 6.3.0.3"

        ' A missing key yields "60", and a non-numeric stored value is also shown as 60.
        Dim strMaxFileDayInBackupInXML As String = xmlProfile.GetValue("ManageDataSetting", "MaxFileDayInBackup", "60")
        If IsNumeric(strMaxFileDayInBackupInXML) Then
            txtMaxFileDayInBackup.Text = strMaxFileDayInBackupInXML
        Else
            txtMaxFileDayInBackup.Text = 60
        End If

        '== Load the State of Checkbox from XML File
        Call Me.LoadExportModeFromXML()
    End Sub

    Private Sub xcmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdOk.Click
        Try
            If IsNumeric(txtMaxFileDayInBackup.Text) Then
                ' Only numeric text reaches CInt; a value too large for Integer throws, and the
                ' Catch shows its message instead of the success box.
                maxFileDayInBackupFolder = CInt(txtMaxFileDayInBackup.Text)
            Else
                maxFileDayInBackupFolder = 60
            End If

            ' The shared variable is updated before saving, so it already holds the new limit even
            ' if the later export-mode write fails.
            xmlProfile.SetValue("ManageDataSetting", "MaxFileDayInBackup", maxFileDayInBackupFolder)
            Call UpdateExportModeInXML()
            MessageBox.Show("Save configuration successfully.", "Successfully Save")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        Me.Close()
    End Sub

    Private Sub SetTextInButton()
        xcmdOk.Text = strTextOK
        xcmdCancel.Text = strTextCancel

        chkExportAdvanceMode.Text = langManageData.GetLanguageText(3, 82, "Export Data Advance Mode")
        lblMaxFileDayInBackup.Text = langManageData.GetLanguageText(3, 83, "Max File Day in Backup Folder")
        lblManageDataVersion.Text = langManageData.GetLanguageText(3, 84, "Manage Data Class Version ")
        Me.Text = langManageData.GetLanguageText(3, 85, "Preference")
    End Sub

    '== เพื่อบันทึก Export Mode ลง XML File
    Private Sub UpdateExportModeInXML()
        Dim strExportMode As String
        If chkExportAdvanceMode.Checked = True Then
            ' Checked maps to "2" and ExportMode.Advance, unchecked to "1" and Normal, so the
            ' stored string is one more than the enum value.
            strExportMode = "2"
            userExportMode = ExportMode.Advance
        Else
            strExportMode = "1"
            userExportMode = ExportMode.Normal
        End If

        xmlProfile.SetValue("ManageDataSetting", "ExportDataMode", strExportMode)
    End Sub

    '== เพื่อ Load User Export Mode จาก XML File
    Private Sub LoadExportModeFromXML()
        chkExportAdvanceMode.Checked = False

        ' Only a stored 2 checks the box; a missing key defaults to "1", and any other or
        ' non-numeric value leaves it unchecked. userExportMode is not changed here.
        Dim strValueInXML As String = xmlProfile.GetValue("ManageDataSetting", "ExportDataMode", "1")
        If IsNumeric(strValueInXML) Then
            Dim intValueInXML As Integer = CInt(strValueInXML)
            If intValueInXML = 2 Then
                chkExportAdvanceMode.Checked = True
            Else
                chkExportAdvanceMode.Checked = False
            End If
        End If
    End Sub


    Private Sub txtMaxFileDayInBackup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxFileDayInBackup.KeyPress
        Dim ch As Char
        ch = e.KeyChar

        ' Enter moves focus to OK without clicking it. Digits and Backspace (Chr(8)) pass through,
        ' and any other key, such as "a" or "-", is dropped by setting Handled. Pasted text is not
        ' filtered here.
        If ch = Chr(13) Then
            xcmdOk.Select()
        ElseIf (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = Chr(8) Then
        Else
            e.Handled = True
        End If
    End Sub

End Class
