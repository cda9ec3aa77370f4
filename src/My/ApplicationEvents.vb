Namespace My

  Partial Friend Class MyApplication

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: MyApplication_Startup
    'PURPOSE: Initialize the program and load the setup data before the Options window opens
    'ALGORITHM:
    '       1. CALL InitializeProgramInfo to set the program name, version and data folder
    '       2. CALL LoadSetupData; IF error THEN show the message and end the program
    '       3. IF automatic updates are enabled THEN check for a newer program version and newer setup data
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub MyApplication_Startup(ByVal sender As Object, _
        ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup

      InitializeProgramInfo()

      Dim ErrMsg As String = ""
      If Not LoadSetupData(ErrMsg) Then
        MsgBox("Error loading setup data!" & vbNewLine & vbNewLine & ErrMsg, MsgBoxStyle.Critical, "DATA ERROR!")
        e.Cancel = True
        Return
      End If

      If Settings_AutoUpdate Then
        'No window is open yet:  messages are centered on the screen
        Dim Area As Rectangle = Screen.PrimaryScreen.WorkingArea
        UpdateProgramVersion(True, Settings_SetupDataURL, LatestVersionInfo, Area.Location, Area.Size)
        UpdateSetupData(True, LatestVersionInfo, Area.Location, Area.Size)
      End If

    End Sub

  End Class

End Namespace
