' An options dialog that fills its checkboxes and URL box from the shared settings values on load
' and writes them back only when Save is clicked. Save then persists the setup dataset to the
' setup file and closes the form. The two update buttons call module update routines under a wait
' cursor. After a setup-data update, the controls are reloaded from the settings.
Imports projPowerSDR_DataTransfer.modPowerSDR_DataTransfer

Public Class frmOptions

  Private DataChanged As Boolean = False

#Region "Form Events"
  Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Show settings
    chkAutoUpdate.Checked = Settings_AutoUpdate
    chkDetailedReports.Checked = Settings_DetailedReports
    chkEnableStateData.Checked = Settings_AllowStateDataTransfer
    txtSetupURL.Text = Settings_SetupDataURL

    Me.Text = MyName & " (v" & MyVersion & ") Options"

  End Sub

#End Region

#Region "Button Events"
  Private Sub btnDiscard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiscard.Click

    ' Closing here leaves the settings as they were, because only Save copies the control values
    ' back.
    Me.Close()

  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

    ' Save settings
    Settings_AutoUpdate = chkAutoUpdate.Checked
    Settings_DetailedReports = chkDetailedReports.Checked
    Settings_AllowStateDataTransfer = chkEnableStateData.Checked
    Settings_SetupDataURL = txtSetupURL.Text

    Dim errMsg As String = ""
    ' The settings have already been assigned, so a failed save shows the error but keeps the new
    ' values in memory.
    If (SaveSetupData(SetupFileName(True), dsSetup, errMsg) = False) Then
      MsgBox("Error saving setup data!" & vbNewLine & vbNewLine & errMsg, MsgBoxStyle.Exclamation, "DATA ERROR!")
    End If

    ' The form closes whether or not the save succeeded.
    Me.Close()

  End Sub
#End Region

#Region "Update Button Events"

  Private Sub btnUpdateProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateProgram.Click

    ' The previous cursor is kept so it can be restored afterwards, rather than resetting to the
    ' default.
    Dim oldCursor As Cursor = Me.Cursor
    Me.Cursor = Cursors.WaitCursor

    UpdateProgramVersion(False, Settings_SetupDataURL, LatestVersionInfo, Me.Location, Me.Size)

    Me.Cursor = oldCursor

  End Sub

  Private Sub btnUpdateSetupData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateSetupData.Click

    Dim oldCursor As Cursor = Me.Cursor
    Me.Cursor = Cursors.WaitCursor

    UpdateSetupData(False, LatestVersionInfo, Me.Location, Me.Size)

    ' Show settings
    chkAutoUpdate.Checked = Settings_AutoUpdate
    ' Reloading the controls replaces any edits the user made before clicking, so the dialog shows
    ' the settings as they stand after the update.
    chkDetailedReports.Checked = Settings_DetailedReports
    chkEnableStateData.Checked = Settings_AllowStateDataTransfer
    txtSetupURL.Text = Settings_SetupDataURL

    Me.Cursor = oldCursor

  End Sub

#End Region

End Class
