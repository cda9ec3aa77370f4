''' <summary>
''' Runs the program updater and the setup-data updater against a local folder that plays the
''' website, reached through the file URL from SiteURL. Fixture answers each question in turn from a
''' queue on Application.Idle and records every question text and message title in Shown.
''' Point.Empty and Size.Empty are passed as the calling window's bounds. The tests change the
''' site's version file, the answers given and whether the check is automatic. They then check the
''' desktop download, the setup file, its backup and the settings that were reloaded.
''' </summary>
Public Class UpdateTests

  Public Sub New()
    NewProgramFolders()
  End Sub

  Private Shared Sub SetSiteProgramVersion(ByVal Version As String)
    Dim VersionFile As String = SitePath & "version.xml"
    ' Swaps the version the site's file offers (1.1.0, newer than the program's 1.0) for the given
    ' one.
    File.WriteAllText(VersionFile, File.ReadAllText(VersionFile).Replace("1.1.0", Version))
  End Sub

  Private Shared ReadOnly Property DesktopPackage As String
    Get
      ' The fixture points XDG_DESKTOP_DIR at a temporary folder, so downloads land there and
      ' never on a real desktop.
      Return Path.Combine(Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR"), "SDRDataTransferSetup.exe")
    End Get
  End Property

  <Fact>
  Public Sub UpdateProgram_NewerVersion_DownloadsThePackageToTheDesktop()
    ' "Yes" accepts the offer of the newer version and "No" turns down installing now, yet the
    ' package must still be on the desktop, byte for byte.
    AnswerWith("Yes", "No")
    UpdateProgramVersion(False, SiteURL, LatestVersionInfo, Point.Empty, Size.Empty)

    Assert.Contains("newer version of the program available (v1.1.0)", Shown(0))
    Assert.Contains("Do you want to install the new version now?", Shown(1))
    Assert.Equal(File.ReadAllBytes(SitePath & "SDRDataTransferSetup.exe"), File.ReadAllBytes(DesktopPackage))
    Assert.True(LatestVersionInfo.DataOK)
  End Sub

  <Fact>
  Public Sub UpdateProgram_UpToDate_AsksOnlyWhenTheUserAsked()
    ' At 1.0.0 the site is not newer, so a manual check (False) still offers the download, while
    ' an automatic check (True) shows nothing and downloads nothing.
    SetSiteProgramVersion("1.0.0")
    AnswerWith("No")
    UpdateProgramVersion(False, SiteURL, LatestVersionInfo, Point.Empty, Size.Empty)
    Assert.Contains("Do you want to download the program installation package anyway?", Shown.Single())

    UpdateProgramVersion(True, SiteURL, LatestVersionInfo, Point.Empty, Size.Empty)
    Assert.Single(Shown)
    Assert.False(File.Exists(DesktopPackage))
  End Sub

  <Fact>
  Public Sub UpdateProgram_UnreachableSite_ShowsTheErrorAndGoesOn()
    ' No answers are queued, so only the error message shows, and the fixture closes it.
    AnswerWith()
    UpdateProgramVersion(False, SiteURL & "missing/", LatestVersionInfo, Point.Empty, Size.Empty)
    Assert.Equal({"PROGRAM UPDATE ERROR!"}, Shown)
    Assert.False(LatestVersionInfo.DataOK)
  End Sub

  <Fact>
  Public Sub UpdateSetupData_Newer_Yes_KeepsTheBackupAndLoadsTheLatest()
    Settings_SetupDataURL = SiteURL
    Dim Before() As Byte = File.ReadAllBytes(SetupFileName(True))
    ' After "Yes" the old file survives as the backup, and the settings come from the site's newer
    ' setup data, where DetailedReports is True.
    AnswerWith("Yes")
    UpdateSetupData(False, LatestVersionInfo, Point.Empty, Size.Empty)

    Assert.Contains("There is newer setup data available dated December 15, 2026.", Shown.Single())
    Assert.Equal(Before, File.ReadAllBytes(MyDataPath & "SDRDataTransfer(Backup).xml"))
    Assert.Equal(#12/15/2026#, Settings_SetupDataDate)
    Assert.True(Settings_DetailedReports)
  End Sub

  <Fact>
  Public Sub UpdateSetupData_No_LeavesTheSetupFileUnchanged()
    Settings_SetupDataURL = SiteURL
    SaveSetupData(SetupFileName(True), dsSetup)
    Dim Before() As Byte = File.ReadAllBytes(SetupFileName(True))
    ' "No" leaves the file bytes and DetailedReports unchanged and writes no backup.
    AnswerWith("No")
    UpdateSetupData(False, LatestVersionInfo, Point.Empty, Size.Empty)

    Assert.Single(Shown)
    Assert.Equal(Before, File.ReadAllBytes(SetupFileName(True)))
    Assert.False(File.Exists(MyDataPath & "SDRDataTransfer(Backup).xml"))
    Assert.False(Settings_DetailedReports)
  End Sub

  <Fact>
  Public Sub UpdateSetupData_FromVersionInfo_UpToDate_ReloadsWhenAsked()
    Settings_SetupDataURL = SiteURL
    ' Setting the local date from the fetched info makes the data look current, so the user is
    ' only asked about reloading. Reloading also replaces the URL set above with the one in the
    ' downloaded data.
    GetLatestVersionInfo(SiteURL, LatestVersionInfo)
    Settings_SetupDataDate = LatestVersionInfo.SetupDataDate
    AnswerWith("Yes")
    UpdateSetupData(False, LatestVersionInfo, Point.Empty, Size.Empty)

    Assert.Contains("Do you want to re-load the setup data anyway?", Shown.Single())
    Assert.True(Settings_DetailedReports)
    Assert.Equal("http://localhost:8765/", Settings_SetupDataURL)
  End Sub

  <Fact>
  Public Sub UpdateSetupData_UnreachableSite_ShowsTheError()
    ' An unreachable URL shows only the internet error message and leaves the setup file in place.
    Settings_SetupDataURL = SiteURL & "missing/"
    AnswerWith()
    UpdateSetupData(False, LatestVersionInfo, Point.Empty, Size.Empty)
    Assert.Equal({"INTERNET ERROR!"}, Shown)
    Assert.True(File.Exists(SetupFileName(True)))
  End Sub

End Class
