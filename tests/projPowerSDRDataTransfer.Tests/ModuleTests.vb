''' <summary>
''' Tests the shared module's helpers for radio database files, database file names, setup data,
''' version numbers and process checks. The constructor runs before every test, and each test starts
''' from the shipped setup data, freshly loaded into the module's shared state. Tests change
''' module-level data sets and settings directly, so they cannot run side by side; Fixture turns
''' parallel test runs off for the whole assembly. Most tests pair a passing case with a failing one
''' and check the error text that comes back.
''' </summary>
Public Class ModuleTests

  Public Sub New()
    ' xUnit makes a new instance for each test, so every test gets its own temporary folders and
    ' reloaded setup data.
    NewProgramFolders()
  End Sub

  'A radio database holding the given tables
  Private Shared Function NewDatabaseFile(ParamArray Tables() As String) As String
    ' Each named table gets one string column and one row, which is enough for OpenDatabase to
    ' find the table.
    Dim ds As New DataSet("PowerSDRDB")
    For Each t As String In Tables
      ds.Tables.Add(t).Columns.Add("Key")
      ds.Tables(t).Rows.Add("value")
    Next
    ' The file name is always the same, so a later call overwrites the database written by an
    ' earlier one.
    Dim FileName As String = MyDataPath & "database.xml"
    ds.WriteXml(FileName)
    Return FileName
  End Function

  <Fact>
  Public Sub OpenDatabase_AcceptsOnlyADatabaseHoldingTheRequiredTable()
    Dim ds As DataSet = Nothing
    Dim Names() As String = Nothing
    Dim ErrMsg As String = ""
    ' The table names come back in the order the tables were added.
    Assert.True(OpenDatabase(NewDatabaseFile("Options", "State"), ds, Names, ErrMsg))
    Assert.Equal({"Options", "State"}, Names)

    ' Without State, which is the required table in the shipped setup data, the file is refused
    ' even though it reads correctly.
    Assert.False(OpenDatabase(NewDatabaseFile("Options"), ds, Names, ErrMsg))
    Assert.Contains("not a complete database", ErrMsg)

    Assert.False(OpenDatabase(MyDataPath & "none.xml", ds, Names, ErrMsg))
    Assert.Contains("not found", ErrMsg)
  End Sub

  <Theory>
  <InlineData("F1.5K", "FLEX-1500")>
  <InlineData("F3K", "FLEX-3000")>
  <InlineData("F5K", "FLEX-5000")>
  Public Sub ParseDatabaseFileName_GivesVersionModelAndSerialNumber(ByVal Code As String, ByVal Model As String)
    Dim Version As String = "", ModelFound As String = "", SerNr As String = ""
    ' The version comes from the folder name, the model from the code between the two underscores,
    ' and the serial number from the part after the second underscore.
    Assert.True(ParseDatabaseFileName("C:\Radio\PowerSDR v2.8.0\database_" & Code & "_1234-5678.xml", Version, ModelFound, SerNr))
    Assert.Equal({"PowerSDR v2.8.0", Model, "1234-5678"}, {Version, ModelFound, SerNr})
  End Sub

  <Theory>
  <InlineData("C:\Radio\PowerSDR v2.8.0\database_F7K_1234-5678.xml")>
  <InlineData("C:\Radio\Other v2.8.0\database_F5K_1234-5678.xml")>
  <InlineData("C:\Radio\PowerSDR v2.8.0\database_F5K.xml")>
  <InlineData("database_F5K_1234-5678.xml")>
  Public Sub ParseDatabaseFileName_RejectsAnInvalidName(ByVal FileName As String)
    ' The outputs start as "x" so the test can prove that a failed parse clears all three. The
    ' four cases are an unknown model code, the wrong program folder, a name with no serial number
    ' part, and a name with no folder at all.
    Dim Version As String = "x", Model As String = "x", SerNr As String = "x", ErrMsg As String = ""
    Assert.False(ParseDatabaseFileName(FileName, Version, Model, SerNr, ErrMsg))
    Assert.StartsWith("Invalid database file name", ErrMsg)
    Assert.Equal({"", "", ""}, {Version, Model, SerNr})
  End Sub

  <Fact>
  Public Sub CreateDestinationTable_CopiesTheSourceColumnDefinitions()
    ' CreateDestinationTable reads from and writes to the module-level data sets, so both are
    ' replaced here. The column type, uniqueness and default value checked below must all be
    ' carried over, not just the column names.
    dsSource = New DataSet
    Dim t As DataTable = dsSource.Tables.Add("Memory")
    t.Columns.Add("GroupID", GetType(Integer)).Unique = True
    t.Columns.Add("Name", GetType(String)).DefaultValue = "none"
    dsDestination = New DataSet

    Assert.True(CreateDestinationTable("Memory", "GroupID"))
    Dim c As DataColumnCollection = dsDestination.Tables("Memory").Columns
    Assert.Equal(GetType(Integer), c("GroupID").DataType)
    Assert.True(c("GroupID").Unique)
    Assert.Equal("none", c("Name").DefaultValue)

    Dim ErrMsg As String = ""
    ' A table missing from the source makes the call return False with a message instead of
    ' throwing.
    Assert.False(CreateDestinationTable("Missing", "", ErrMsg))
    Assert.NotEqual("", ErrMsg)
  End Sub

  <Fact>
  Public Sub GetPrimaryKey_ReadsEachKeyColumn_AndFailsForAnUnknownTable()
    ' PrimaryKey holds "name,type" pairs separated by "|". The Options lookup below only passes if
    ' row 0 of TablePermissions is the Options row.
    dsSetup.Tables("TablePermissions").Rows(0)("PrimaryKey") = "Key,System.String|Nr,System.Int32"
    Dim Key() As strucKeyArray = Nothing
    Assert.True(GetPrimaryKey("Options", Key))
    Assert.Equal({"Key", "Nr"}, Key.Select(Function(k) k.ColumnName))
    Assert.Equal({"System.String", "System.Int32"}, Key.Select(Function(k) k.ColumnDataType))

    Dim ErrMsg As String = ""
    ' Band has no row in TablePermissions, so the lookup fails with a message that names the
    ' table.
    Assert.False(GetPrimaryKey("Band", Key, ErrMsg))
    Assert.Contains("Table 'Band' not found in setup data!", ErrMsg)
  End Sub

  <Fact>
  Public Sub Settings_AreWrittenIntoAndReadFromTheSetupData()
    Settings_Address = {"MiroLix Systems", "Main Street 1"}
    Settings_Author = "A. Author"
    Settings_SourceFile = "source.xml"
    Settings_TransferMode = enumTransferMode.Tables
    Settings_SetupDataDate = #1/2/2027#
    ' The data set is thrown away after saving, so LoadSetupData must read every value back from
    ' the file, including the two-line address.
    Assert.True(SaveSetupData(SetupFileName(True), dsSetup))
    dsSetup = New DataSet
    Assert.True(LoadSetupData())

    Assert.Equal({"MiroLix Systems", "Main Street 1"}, Settings_Address)
    Assert.Equal({"Options", "Memories", "Transmit Profiles"}, Settings_CategoryList)
    Assert.Equal("A. Author", Settings_Author)
    Assert.Equal("source.xml", Settings_SourceFile)
    Assert.Equal(enumTransferMode.Tables, CType(Settings_TransferMode, enumTransferMode))
    Assert.Equal(#1/2/2027#, Settings_SetupDataDate)
    Assert.Equal("2.8.0", Settings_SetupDataVersion)
  End Sub

  <Fact>
  Public Sub Settings_AbsentFromTheSetupData_GiveTheirDefaults()
    ' Clearing the SetupData rows removes every parameter. The getters then return placeholder
    ' text, empty text, zero, False or OA date 0 instead of throwing.
    dsSetup.Tables("SetupData").Clear()
    Assert.Equal("***** Error getting address from setup data! *****", Settings_Address(0))
    Assert.Equal("***** Error getting category list from setup data! *****", Settings_CategoryList(0))
    Assert.Equal("", Settings_Author)
    Assert.Equal("", Settings_RequiredTable)
    Assert.Equal(DateTime.FromOADate(0), Settings_SetupDataDate)
    Assert.Equal(0, Settings_TransferMode)
    Assert.False(Settings_AutoUpdate)

    ' Setting the marker text reads back as empty, the same as a missing parameter.
    Settings_Author = "***ERROR***"
    Assert.Equal("", Settings_Author)
  End Sub

  <Theory>
  <InlineData("SetupData")>
  <InlineData("TablePermissions")>
  <InlineData("RecordPermissions")>
  Public Sub SaveSetupData_RefusesADataSetLackingASetupTable(ByVal Table As String)
    ' The file bytes are kept to prove that a refused save writes nothing, not even part of a
    ' file.
    Dim Before() As Byte = File.ReadAllBytes(SetupFileName(True))
    dsSetup.Tables.Remove(Table)
    Dim ErrMsg As String = ""
    Assert.False(SaveSetupData(SetupFileName(True), dsSetup, ErrMsg))
    Assert.Equal("Setup data table """ & Table & """ is not valid.", ErrMsg)
    Assert.Equal(Before, File.ReadAllBytes(SetupFileName(True)))
  End Sub

  <Fact>
  Public Sub VersionToInteger_ComparesVersions()
    ' Each part takes two decimal digits and a missing part counts as 0: 1.2.3 gives
    ' 1*10000+2*100+3 = 10203. So 1.10 (11000) is newer than 1.9.9 (10909), which a text
    ' comparison would get wrong.
    Assert.Equal(10203, VersionToInteger("1.2.3"))
    Assert.Equal(10200, VersionToInteger("1.2"))
    Assert.True(VersionToInteger("1.10") > VersionToInteger("1.9.9"))
  End Sub

  <Fact>
  Public Sub PowerSDRisRunning_FindsAProcessNamedPowerSDR()
    ' First it checks that no such process is running. Then a copy of the system sleep program,
    ' renamed so its process name matches, runs for 30 seconds.
    Assert.False(PowerSDRisRunning())
    Dim Program As String = MyDataPath & "PowerSDR"
    File.Copy("/bin/sleep", Program)
    Using p As Process = Process.Start(Program, "30")
      Try
        Assert.True(PowerSDRisRunning())
      Finally
        ' The kill sits in Finally so a failed assertion does not leave the process running.
        p.Kill()
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TimeDelay_WaitsTheGivenTime()
    Dim Watch As Stopwatch = Stopwatch.StartNew()
    TimeDelay(0.3)
    ' This allows 10 ms of timer slack below 0.3 s and plenty of room above it.
    Assert.InRange(Watch.ElapsedMilliseconds, 290, 2000)
  End Sub

End Class
