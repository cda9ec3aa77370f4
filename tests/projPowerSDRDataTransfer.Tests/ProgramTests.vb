''' <summary>
''' Checks loading of the setup file and the Options window, each against fresh folders made before
''' every test. The two helpers read the saved file back on their own, apart from the module's
''' dsSetup, so the assertions see what actually reached the disk. The window tests show the form,
''' change its controls and click Save or Discard, then compare the file with what it held before.
''' </summary>
Public Class ProgramTests

  Public Sub New()
    NewProgramFolders()
  End Sub

  Private Shared Function ReadSetupFile() As DataSet
    Dim ds As New DataSet
    ds.ReadXml(SetupFileName(True))
    Return ds
  End Function

  Private Shared Function SetupFileValue(ByVal ds As DataSet, ByVal Parameter As String) As String
    ' Returns ParameterValue from the first SetupData row with a matching SetupParameter; if no
    ' row matches, indexing the empty result throws.
    Return ds.Tables("SetupData").Select("SetupParameter = '" & Parameter & "'")(0)("ParameterValue")
  End Function

  <Fact>
  Public Sub Start_LoadsSetupData_AndRestoresItFromTheBackup()
    Assert.Equal("http://localhost:8765/", Settings_SetupDataURL)

    ' When only the backup file is there, LoadSetupData recreates the setup file from it and reads
    ' its values.
    File.Move(SetupFileName(True), MyDataPath & "SDRDataTransfer(Backup).xml")
    dsSetup = New DataSet
    Assert.True(LoadSetupData())
    Assert.True(File.Exists(SetupFileName(True)))
    Assert.Equal("State", Settings_RequiredTable)
  End Sub

  <Fact>
  Public Sub Start_FailsWithItsMessage_OnAnUnreadableSetupFile()
    ' Truncated XML makes the load return False with a message instead of throwing.
    File.WriteAllText(SetupFileName(True), "<NewDataSet><SetupData>")
    Dim ErrMsg As String = ""
    Assert.False(LoadSetupData(ErrMsg))
    Assert.NotEqual("", ErrMsg)
  End Sub

  <Fact>
  Public Sub OptionsWindow_ShowsTheSetupData()
    Using f As New frmOptions
      f.Show()
      ' The title is built from the program name and version set up by the fixture.
      Assert.Equal("SDRDataTransfer (v1.0) Options", f.Text)
      Assert.False(f.chkDetailedReports.Checked)
      Assert.True(f.chkEnableStateData.Checked)
      Assert.False(f.chkAutoUpdate.Checked)
      Assert.Equal("http://localhost:8765/", f.txtSetupURL.Text)
    End Using
  End Sub

  <Fact>
  Public Sub SaveChanges_WritesTheFourValuesIntoTheSetupFile()
    Using f As New frmOptions
      f.Show()
      f.chkDetailedReports.Checked = True
      f.chkEnableStateData.Checked = False
      f.chkAutoUpdate.Checked = True
      f.txtSetupURL.Text = "http://localhost:8766/"
      f.btnSave.PerformClick()
      Assert.False(f.Visible)
    End Using

    Dim ds As DataSet = ReadSetupFile()
    Assert.Equal("True", SetupFileValue(ds, "DetailedReports"))
    Assert.Equal("False", SetupFileValue(ds, "AllowStateDataTransfer"))
    Assert.Equal("True", SetupFileValue(ds, "AutoUpdate"))
    Assert.Equal("http://localhost:8766/", SetupFileValue(ds, "Setup Data URL"))
    ' The save must also carry the TablePermissions rows through to the file, not only the four
    ' option values.
    Assert.Equal(3, ds.Tables("TablePermissions").Rows.Count)
  End Sub

  <Fact>
  Public Sub DiscardChanges_LeavesTheSetupFileAsItWas()
    Dim Before() As Byte = File.ReadAllBytes(SetupFileName(True))
    Using f As New frmOptions
      f.Show()
      f.chkDetailedReports.Checked = True
      f.txtSetupURL.Text = "http://localhost:8766/"
      f.btnDiscard.PerformClick()
      Assert.False(f.Visible)
    End Using

    ' Discard leaves both the file bytes and the in-memory setting unchanged.
    Assert.Equal(Before, File.ReadAllBytes(SetupFileName(True)))
    Assert.False(Settings_DetailedReports)
  End Sub

End Class
