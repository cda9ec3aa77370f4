Option Compare Text

Imports System.Net
Imports System.IO
Imports System.Xml

Module modPowerSDR_DataTransfer

#Region "Public Variables And Types"

    Friend SetupTableNames() As String              'Array of setup table names in dsSetup
    Friend FlexFolder As String = AppData() & "\MiroLix Systems"

    Friend SourceTableNames() As String             'Array of table names in dsSource
    Friend DestinationTableNames() As String        'Array of table names in dsDestination

    Friend ciSource As System.Globalization.CultureInfo = Nothing

    Friend dsSetup As New DataSet                   'Dataset holding the setup data
    Friend dsSource As DataSet = Nothing            'Dataset holding the source database
    Friend dsDestination As DataSet = Nothing       'Dataset holding the destination database

    Friend Structure strucColumn
        Dim ColumnName As String
        Dim ColumnDataType As String
    End Structure

    Friend Structure strucKeyArray
        Dim ColumnName As String                    'Table primary key column name
        Dim ColumnDataType As String                'Table primary key column data type
    End Structure

    Friend Structure strucRecordPermissions
        Dim Category As String
        Dim TableName As String
        Dim RecordID As String
    End Structure

    Friend Structure strucTablePermissions
        Dim Category As String
        Dim TableName As String
        Dim TransferType As String
        Dim DefaultTable As String
        Dim DefaultRecord As String
        Dim PrimaryKey As String
    End Structure

    Friend Enum enumDisplayMode As Byte
        Transfer
        Preview
        Report
    End Enum

    Friend Enum enumFileSelect As Byte
        Standard
        Expert
    End Enum

    Friend Enum enumTransferMode As Byte
        Category
        Tables
    End Enum

    Friend Structure strucVersionInfo
        Dim DataOK As Boolean
        Dim ProgramDate As Date
        Dim ProgramVersion As String
        Dim SetupDataDate As Date
        Dim SetupDataVersion As String
    End Structure

    Friend LatestVersionInfo As strucVersionInfo

#End Region         'DB Enums and Structures

#Region "Setup Parameters"

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: SetupFileName
    'PURPOSE: Name of the setup and latest version XML files
    'INPUT:
    '       FullName:
    '           True:   Return fully qualified name
    '           False:  Just application name
    'RETURNS: Required file name
    '-----------------------------------------------------------------------------------------------------------------------
    Friend ReadOnly Property SetupFileName(ByVal FullName As Boolean) As String
        Get
            If FullName Then Return MyDataPath & MyName & ".xml"
            Return MyName & ".xml"
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_Address
    'PURPOSE: Program user property
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String array of address information
    '       ERROR: String array explaining the error
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_Address() As String()
        Get
            Dim strValue As String = SetupDataParameter("Address", "")         'Setup parameter value

            If strValue = "" Or UCase(strValue) Like "*ERROR*" Then
                Dim a(2) As String
                a(0) = "***** Error getting address from setup data! *****"
                a(1) = ""
                a(2) = "Update the setup data to correct this problem."
                Return a
            Else
                Return Split(strValue, "|")     'Return data
            End If

        End Get
        Set(ByVal value As String())
            SetupDataParameter("Address") = Join(value, "|")
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_AllowStateDataTransfer
    'PURPOSE: Program setting:  True if application state info is exported and imported on close / open
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: True/False value
    '       ERROR: True/False value
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_AllowStateDataTransfer() As Boolean
        Get
            Return SetupDataParameter("AllowStateDataTransfer", "False")    'Return value
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("AllowStateDataTransfer") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_Author
    'PURPOSE: Program user setting
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving user's name
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_Author() As String

        Get
            Dim strValue As String = SetupDataParameter("Author", "")
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("Author") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_AutoUpdate
    'PURPOSE: Program setting:  True if application should be updated on program startup
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: True/False value
    '       ERROR: True/False value
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_AutoUpdate() As Boolean
        Get
            Return SetupDataParameter("AutoUpdate", "False")    'Return value
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("AutoUpdate") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_CategoryList
    'PURPOSE: Program setting:  Category list
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving list of categories
    '       ERROR: String array explaining error
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_CategoryList() As String()
        Get
            Dim strValue As String = SetupDataParameter("Category List", "")         'Setup parameter value

            If strValue = "" Or UCase(strValue) Like "*ERROR*" Then
                Dim a(2) As String
                a(0) = "***** Error getting category list from setup data! *****"
                a(1) = ""
                a(2) = "Update the setup data to correct this problem."
                Return a
            Else
                Return Split(strValue, "|")     'Return data
            End If

        End Get
        Set(ByVal value As String())
            SetupDataParameter("Category List") = Join(value, "|")
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_DestinationFile
    'PURPOSE: Program setting:  Default destination file name when transferring data
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving file name
    '       ERROR: String array explaining error
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_DestinationFile() As String

        Get
            Dim strValue As String = SetupDataParameter("DestinationFile", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("DestinationFile") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_DetailedReports
    'PURPOSE: Program setting:  True if detailed reports are desired
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: True/False value
    '       ERROR: True/False value
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_DetailedReports() As Boolean
        Get
            Return SetupDataParameter("DetailedReports", "False")   'Return value
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("DetailedReports") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_Phone
    'PURPOSE: Program user setting
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving telephone number
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_Phone() As String

        Get
            Dim strValue As String = SetupDataParameter("Phone", "")
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("Phone") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_RequiredTable
    'PURPOSE: Program setting:  Required table name in database
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: Required table name
    '       ERROR:  Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_RequiredTable() As String

        Get
            Dim strValue As String = SetupDataParameter("Required Table", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("Required Table") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_SetupDataDate
    'PURPOSE: Program setting - latest setup data date
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN date "19700101" if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: Date of setup data
    '       ERROR: Date giving Jan 1, 1970 (OADate zero)
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_SetupDataDate() As DateTime

        Get
            Dim strValue As String = SetupDataParameter("Setup Data Date", "")    'Setup parameter value
            If strValue = "" Or UCase(strValue) Like "*ERROR*" Then Return DateTime.FromOADate(0)
            Return strValue
        End Get
        Set(ByVal value As DateTime)
            SetupDataParameter("Setup Data Date") = Format(value, "MMMM dd, yyyy")
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_SetupDataVersion
    'PURPOSE: Program setting - latest setup data version
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN empty string if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: PowerSDR version that latest setup data updates thru
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_SetupDataVersion() As String

        Get
            Dim strValue As String = SetupDataParameter("PowerSDR Version", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("PowerSDR Version") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_SetupDataURL
    'PURPOSE: Program setting - URL where latest setup data is available
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN empty string if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    '       OK: Setup data URL
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_SetupDataURL() As String

        Get
            Dim strValue As String = SetupDataParameter("Setup Data URL", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get

        Set(ByVal value As String)
            SetupDataParameter("Setup Data URL") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_SourceFile
    'PURPOSE: Program setting:  Default source file name when transferring data
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving file name
    '       ERROR: String array explaining error
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_SourceFile() As String

        Get
            Dim strValue As String = SetupDataParameter("SourceFile", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("SourceFile") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_TransferMode
    'PURPOSE: Transfer mode
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN 0 if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: Transfer mode
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_TransferMode() As Byte
        Get
            Dim strValue As String = SetupDataParameter("TransferMode", "0")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return 0
            Return strValue
        End Get
        Set(ByVal value As Byte)
            SetupDataParameter("TransferMode") = value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: Settings_WebSite
    'PURPOSE: Program user setting
    'ALGORITHM:
    '       1. GET the setup data value
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'INPUT / OUTPUT: Property value
    'RETURNS:
    '       OK: String giving web site URL
    '       ERROR: Empty string
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Property Settings_WebSite() As String

        Get
            Dim strValue As String = SetupDataParameter("WebSite", "")    'Setup parameter value
            If UCase(strValue) Like "*ERROR*" Then Return ""
            Return strValue
        End Get
        Set(ByVal value As String)
            SetupDataParameter("WebSite") = value
        End Set
    End Property

#Region "Utilities"

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: SetupDataParameter (GET)
    'PURPOSE: Get a setup parameter
    'ALGORITHM:
    '       1. CALL GetDataSetValue
    '       2. RETURN descriptive error message if value not found
    '       3. RETURN the results
    'ACCEPTS: strParameter = Setup parameter name
    '       strDefault = Default value to return if parameter not found
    'RETURNS Required setup value
    '-----------------------------------------------------------------------------------------------------------------------
    Private Property SetupDataParameter(ByVal strParameter As String, Optional ByVal strDefault As String = Nothing) As String
        Get
            Dim Msg As String = ""                  'Error message returned by GetDataSetValue
            Dim strValue As String = ""             'Setup parameter value

            If GetDataSetValue(dsSetup, "SetupData", "SetupParameter", strParameter, "ParameterValue", strValue, strDefault, Msg) Then
                Return strValue
            Else
                MsgBox("Error getting '" & strParameter & "' value!" & vbCrLf & vbCrLf & Msg, _
                    MsgBoxStyle.Exclamation, "ERROR SETTING SETUP PARAMETER!")
                Return "***ERROR***"
            End If

        End Get
        Set(ByVal value As String)
            Dim Msg As String = ""                  'Error message returned by GetDataSetValue

            If Not SetDataSetValue(dsSetup, "SetupData", "SetupParameter", strParameter, "ParameterValue", value, Msg) Then
                MsgBox("Error setting '" & strParameter & "' value!" & vbCrLf & vbCrLf & Msg, _
                    MsgBoxStyle.Exclamation, "ERROR SETTING SETUP PARAMETER!")
            End If

        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: GetDataSetValue
    'PURPOSE: Get a value from a dataset table
    'ALGORITHM:
    '       1. SELECT the row whose index column holds the index value
    '       2. IF the row is not found or its value is null THEN return the default value (error if no default)
    '       3. RETURN the value
    'INPUT / OUTPUT:
    '       ds = Dataset holding the table
    '       strTable = Name of the table
    '       strIndexColumn = Column holding the index value
    '       strIndexValue = Index value of the required row
    '       strValueColumn = Column holding the required value
    '       strValue = Required value
    '       strDefault = Default value to return if value not found; Nothing if none
    '       ErrMsg = Error message if an error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function GetDataSetValue(ByRef ds As DataSet, _
        ByVal strTable As String, _
        ByVal strIndexColumn As String, _
        ByVal strIndexValue As String, _
        ByVal strValueColumn As String, _
        ByRef strValue As String, _
        Optional ByVal strDefault As String = Nothing, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim strSelect As String = strIndexColumn & " = '" & strIndexValue & "'"     'Row filter
            Dim dr() As DataRow = ds.Tables(strTable).Select(strSelect)

            If dr.Length = 0 Then
                If IsNothing(strDefault) Then
                    ErrMsg = "Record not found!"
                    Return False
                End If
                strValue = strDefault
                Return True
            End If

            If IsDBNull(dr(0)(strValueColumn)) Then
                If IsNothing(strDefault) Then
                    ErrMsg = "Value is null!"
                    Return False
                End If
                strValue = strDefault
                Return True
            End If

            strValue = dr(0)(strValueColumn)
            Return True

        Catch ex As Exception
            If IsNothing(strDefault) Then
                ErrMsg = "Error getting value:  " & ex.Message
                Return False
            End If
            strValue = strDefault
            Return True

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: SetDataSetValue
    'PURPOSE: Set a value in a dataset table
    'ALGORITHM:
    '       1. SELECT the row whose index column holds the index value
    '       2. IF the row is not found THEN add a new row ELSE update the row
    '       3. ACCEPT the changes
    'INPUT / OUTPUT:
    '       ds = Dataset holding the table
    '       strTable = Name of the table
    '       strIndexColumn = Column holding the index value
    '       strIndexValue = Index value of the required row
    '       strValueColumn = Column to hold the value
    '       strValue = Value to set
    '       ErrMsg = Error message if an error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function SetDataSetValue(ByRef ds As DataSet, _
        ByVal strTable As String, _
        ByVal strIndexColumn As String, _
        ByVal strIndexValue As String, _
        ByVal strValueColumn As String, _
        ByVal strValue As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim dr() As DataRow = ds.Tables(strTable).Select(strIndexColumn & " = '" & strIndexValue & "'")

            If dr.Length = 0 Then
                'Add a new row
                Dim drNew As DataRow = ds.Tables(strTable).NewRow()
                drNew(strIndexColumn) = strIndexValue
                drNew(strValueColumn) = strValue
                ds.Tables(strTable).Rows.Add(drNew)
            Else
                'Update the existing row
                dr(0)(strValueColumn) = strValue
            End If

            ds.AcceptChanges()
            Return True

        Catch ex As Exception
            ErrMsg = "Error setting value:  " & ex.Message
            Return False

        End Try

    End Function

#End Region

#End Region

#Region "Setup Functions"

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: AppData
    'PURPOSE: Locate Windows AppData folder on current computer
    'ALGORITHM:
    '       1. GET the directory
    '       2. RETURN the directory
    'INPUT / OUTPUT: (none)
    'RETURNS: String giving the current user's AppData directory
    'ERROR:  Empty string returned
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function AppData() As String

        Return Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: CreateDestinationTable
    'PURPOSE: Create a destination table based on requirements
    'ALGORITHM:
    '       1. CREATE new DataTable object
    '       2. INIT DataTable name
    '       3. ADD each column of the source table to the new table, using the source column definitions
    '       4. ADD DataTable to destination dataset
    'NOTES:  Source database tables must be complete and intact or errors may occur
    'INPUT / OUTPUT: 
    '       TableName:  Name of table
    '       strpPrimaryKey:  Source database primary key column
    '       ErrMsg:  Error message if error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function CreateDestinationTable(ByVal TableName As String, ByVal strPrimaryKey As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim dt As DataTable             'Table to create
            dt = New DataTable              'Create the table
            dt.TableName = TableName        'Set destination table name
            Dim dcc As DataColumnCollection = dsSource.Tables(TableName).Columns
            Dim dcNew As DataColumn
            Dim dcSource As DataColumn

            'FOR EACH required field in destination table:  add a column to destination table
            For Each dcSource In dcc
                'Add the column
                dcNew = New DataColumn()
                dcNew.DataType = dcSource.DataType
                dcNew.ColumnName = dcSource.ColumnName
                dcNew.Caption = dcSource.Caption
                dcNew.ReadOnly = dcSource.ReadOnly
                dcNew.Unique = dcSource.Unique
                dcNew.DefaultValue = dcSource.DefaultValue
                dt.Columns.Add(dcNew)

                'Destroy the column object
                dcNew = Nothing
            Next

            dsDestination.Tables.Add(dt)    'Add table to destination table
            Return True                     'Return success

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: GetFileFromInternet
    'PURPOSE:  Get required file from internet
    'ALGORITHM:
    '       1. Create the file name and file path by concatenating inputs
    '       2. IF the output file exists THEN handle accordingly
    '       3. DELETE existing file if specified
    '       4. CALL WebClient.DownloadFile to get the file from the website and handle exceptions
    'INPUT / OUTPUT:
    '       Filename = File to retrieve from the URL
    '       DataURL = URL to retrieve file from (ending in "\")
    '       FilePath = Folder to hold the file  (ending in "\")
    '       Overwrite = Flag to tell method to overwrite existing file or not
    '           True:  Delete existing file
    '           False:  Generate an error if the file exists
    '       ErrMsg:  Error message if error occurs
    'RETURNS:  True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function GetFileFromInternet(ByVal DataURL As String, _
        ByVal FileName As String, _
        ByVal FilePath As String, _
        Optional ByVal Overwrite As Boolean = False, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            If Microsoft.VisualBasic.Right(FilePath, 1) <> "\" Then FilePath &= "\"     'Ensure input filepath ends properly
            Dim destname As String = FilePath & FileName                                'Destination file name

            If Microsoft.VisualBasic.Right(DataURL, 1) <> "/" Then DataURL &= "/"       'Ensure the URL ends properly
            Dim sourcename As String = DataURL & FileName                               'Filename to get from website

            If My.Computer.FileSystem.FileExists(destname) Then
                If Overwrite Then
                    'Overwrite the destination file
                    My.Computer.FileSystem.DeleteFile(destname)
                Else
                    'Abort operation because file to create already exists
                    Throw New ApplicationException("Destination file already exists.")
                End If
            End If

            Application.DoEvents()              'Give other threads a chance...

            'Download the file
            Dim wc As New Net.WebClient
            wc.DownloadFile(sourcename, destname)
            Return True

        Catch ex As System.Net.WebException
            ErrMsg = "Error getting file from the web site." & vbCrLf & vbCrLf & _
                "URL = " & DataURL & FileName & vbCrLf & vbCrLf & ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: GetPrimaryKey
    'PURPOSE: Locate primary key information for a specified table
    'ALGORITHM:
    '       1. GET the row from the setup data for the specified table
    '       2. EXTRACT and parse the column and data type names
    '       3. RETURN the results
    'INPUT / OUTPUT:
    '       strTableName: Name of table for which key info is sought
    '       PrimaryKey:  Array of ColumnName and ColumnDataType structures specifying para=mary key
    '       ErrMsg:  Error message if error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function GetPrimaryKey(ByVal strTableName As String, _
        ByRef PrimaryKey() As strucKeyArray, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim drSetup() As DataRow = dsSetup.Tables("TablePermissions").Select("TableName = '" & strTableName & "'")

            If drSetup.Length = 0 Then Throw New ApplicationException _
                ("Table '" & strTableName & "' not found in setup data!")
            If IsDBNull(drSetup(0)("PrimaryKey")) Then Throw New ApplicationException _
                ("Table '" & strTableName & "' not found in setup data!")

            Dim strKeyColumns() As String = Split(drSetup(0)("PrimaryKey"), "|")

            ReDim PrimaryKey(strKeyColumns.Length - 1)

            For i As Integer = 0 To strKeyColumns.Length - 1
                Dim astr() As String = Split(strKeyColumns(i), ",")
                PrimaryKey(i).ColumnName = astr(0)
                PrimaryKey(i).ColumnDataType = astr(1)
            Next

            Return True             'Return success

        Catch ex As Exception
            ErrMsg = "Function GetPrimaryKeyFromSchema:  " & ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: GetSetupDataFromInternet
    'PURPOSE: Download setup data file and load data into program
    'ALGORITHM:
    '       1. CALL GetFileFromInternet to download the setup data XML file
    '       2. CALL LoadXMLdata to load the file into the provided dataset
    'INPUT / OUTPUT:
    '       MyURL: Website URL to retrieve the file from (ending in "/")
    '       FilePath = Folder to copy downloaded file tos  (ending in "\")
    '       FileName = Name of the XML file
    '       ds = DataSet to hold the data; and empty dataset if error occurs
    '       TblNames = Array holding names of tables in the dataset
    '       ErrMsg = Message explaining the error if error occurs
    'RETURNS:  True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function GetSetupDataFromInternet(ByVal MyURL As String, _
        ByVal FilePath As String, _
        ByVal FileName As String, _
        ByRef ds As DataSet, _
        ByRef TblNames() As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            'The website names the file as the setup data file:  download it elsewhere, then move it into place
            Dim TempPath As String = System.IO.Path.GetTempPath()
            If Not GetFileFromInternet(MyURL, MyName & ".xml", TempPath, True, _
                ErrMsg) Then Throw New ApplicationException(ErrMsg)
            My.Computer.FileSystem.MoveFile(TempPath & MyName & ".xml", FilePath & FileName, True)

            If Not LoadXMLdata(FilePath & FileName, ds, TblNames, ErrMsg) Then _
                Throw New ApplicationException(ErrMsg)

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: IsCompleteDatabase
    'PURPOSE: Determine if a database is complete
    'ALGORITHM:
    '       1. FOR EACH table in the table list
    '       2.   IF the table is the required table
    '               RETURN that the database is complete
    '               PROCEDURE DONE
    '       3.   ELSE keep checking
    '       4. NEXT table
    '       5. RETURN that the database is not complete
    'NOTES: The required table is specified in the setup data file
    'INPUT / OUTPUT:
    '       TableList:  Array of table names to check
    '       ErrMsg:  Error message if error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function IsCompleteDatabase(ByVal TableList() As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        'FOR EACH table in input array
        For i As Integer = 0 To TableList.Length - 1
            If TableList(i) = Settings_RequiredTable Then
                'Required table found:  return results in calling module
                Return True
            End If
        Next

        'Required table not found:  return results in calling module
        Return False

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: LoadSetupData
    'PURPOSE: Locate and load the setup data file
    'NOTES:  If the setup data file is not found in the program data folder, the backup file is restored
    'ALGORITHM:
    '       1. IF the setup data file does not exist THEN:
    '           IF the backup file exists THEN
    '               COPY the backup file to the setup data file
    '           ELSE
    '               SHOW error message and exit the program
    '           END IF
    '       2. CALL LoadXMLData to read the setup data file
    '       3. IF error THEN return error message
    '       4. RETURN success return code
    'INPUT / OUTPUT:
    '       ErrMsg = Error message if an error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function LoadSetupData(Optional ByRef ErrMsg As String = "") As Boolean

        Try
            If Not My.Computer.FileSystem.FileExists(SetupFileName(True)) Then
                Dim strBackup As String = MyDataPath & MyName & "(Backup).xml"
                If My.Computer.FileSystem.FileExists(strBackup) Then
                    My.Computer.FileSystem.CopyFile(strBackup, SetupFileName(True), True)
                Else
                    MsgBox("Neither the setup data file nor a backup file can be found!" & vbCrLf & vbCrLf & _
                        "Re-install SDRDataTransfer to create a new setup data file." & vbCrLf & vbCrLf & _
                        "Setup File:  " & SetupFileName(True) & vbCrLf & "Backup:  " & strBackup, _
                        MsgBoxStyle.Critical, "SETUP FILE NOT FOUND!")
                    ExitProgram()
                End If
            End If

            If Not LoadXMLdata(SetupFileName(True), dsSetup, SetupTableNames, ErrMsg) Then _
                Throw New ApplicationException(ErrMsg)

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: LoadXMLdata
    'PURPOSE: Open an XML file and load the data into a dataset
    'ALGORITHM:
    '       1. IF the file does not exist THEN return an error
    '       2. LOAD the data into ds
    '       3. IF input array TableNames is provided on input THEN:
    '           a. REDIM TableNames array to proper size
    '           b. FOR EACH table in the dataset:
    '               SET name in TableNames(n)
    '           c. NEXT table in the dataset
    '       4. IF error THEN return error message
    '       5. RETURN success return code
    'INPUT / OUTPUT:
    '       FileName = Name of the XML file to open
    '       ds = Dataset to contain the data; blank dataset if error occurs
    '       TableNames = String array holding table names in ds; Nothing on input if the array is not provided
    '       ErrMsg = Error message if an error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function LoadXMLdata(ByVal FileName As String, _
        ByRef ds As DataSet, _
        Optional ByRef TableNames() As String = Nothing, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            If My.Computer.FileSystem.FileExists(FileName) = False Then _
                Throw New ApplicationException("XML data file """ & FileName & """ not found!")

            'Load data
            ds = Nothing
            ds = New DataSet
            ds.ReadXml(FileName, XmlReadMode.Auto)
            ReDim TableNames(ds.Tables.Count - 1)

            'Create list of table names in dataset for reference
            For i As Integer = 0 To ds.Tables.Count - 1
                TableNames(i) = ds.Tables(i).TableName
            Next

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: OpenDatabase
    'PURPOSE: Open and check a source database
    'ALGORITHM:
    '       1. IF the file does not exist THEN return an error
    '       2. CLEAR the dataset if it is not empty
    '       3. CALL LoadXMLData to read XML database file
    '       4. CALL IsCompleteDatabase to check for completeness
    '       5. RETURN results
    'INPUT / OUTPUT:
    '       strFile:  Database file name
    '       TableNames:  Array of source table names
    '       ErrMsg:  Error message if error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function OpenDatabase(ByVal strFile As String, _
        ByRef ds As DataSet, _
        ByRef TableNames() As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            If My.Computer.FileSystem.FileExists(strFile) = False Then _
                Throw New ApplicationException("Database file """ & strFile & """ not found!")

            If Not IsNothing(ds) Then ds = Nothing

            'Open the file
            ds = New DataSet
            If Not LoadXMLdata(strFile, ds, TableNames, ErrMsg) Then _
                Throw New ApplicationException(ErrMsg)

            'Ensure file is a complete database
            If Not IsCompleteDatabase(TableNames, ErrMsg) Then Throw New ApplicationException("The database is " & _
                "not a complete database." & vbCrLf & vbCrLf & _
                "Select a different database or open PowerSDR and " & vbCrLf & _
                "re-create the database." & "  Be certain you close PowerSDR properly " & vbCrLf & _
                "after you have re-created the database.")

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: ParseDatabaseFileName
    'PURPOSE: Parse database file name into PowerSDR version, model, and serial number
    'ALGORITHM:
    '       1. PARSE path
    '       2. RETURN error condition if path has too few "\" characters
    '       3. GET PowerSDR version from path
    '       4. RETURN error Condition if PowerSDR version is invalid
    '       5. GET filename from path
    '       6. PARSE out data and serial number fields from filename
    '       7. RETURN error condition if filename is invalid 
    '       8. RETURN success code
    'INPUT / OUTPUT: 
    '       strFile = Name of database file which may include path
    '       strPowerSDR = PowerSDR version from path
    '       strModel = Transceiver model being recorded
    '       strSerNr = Transceiver serial number being recorded
    'ERROR CONDITIONS:
    '       PowerSDR version is invalid
    '           PowerSDR version is not the 2nd lowest directory level (Main)
    '           PowerSDR version folder name does not start with "PowerSDR v"
    'RETURNS: True if no error, false if any error is encountered
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function ParseDatabaseFileName(ByVal strFile As String, _
        ByRef strPowerSDR As String, _
        ByRef strModel As String, _
        ByRef strSerNr As String, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim astrPath() As String = Split(strFile, "\")

            If astrPath.Length < 2 Then Throw New ApplicationException()                'Invalid path

            strPowerSDR = astrPath(astrPath.Length - 2)

            If Not LCase(strPowerSDR) Like LCase("PowerSDR v*") Then _
                Throw New ApplicationException()                                        'Invalid PowerSDR version

            Dim astr() As String = Split(astrPath(astrPath.Length - 1), "_")   'Extract the component pieces

            If Not astr.Length = 3 Then Throw New ApplicationException()

            Dim strTemp As String = astr(1)

            If strTemp = "F1.5K" Then                                                       'FLEX-1500
                strModel = "FLEX-1500"

            ElseIf strTemp = "F3K" Then                                                     'FLEX-3000
                strModel = "FLEX-3000"

            ElseIf strTemp = "F5K" Then                                                     'FLEX-5000
                strModel = "FLEX-5000"

            Else
                Throw New ApplicationException()                                    'Invalid model

            End If

            strSerNr = Replace(LCase(astr(2)), ".xml", "")                              'Extract serial number

            Return True

        Catch ex As Exception
            ErrMsg = "Invalid database file name:  """ & strFile & """"
            strPowerSDR = ""
            strModel = ""
            strSerNr = ""
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: PowerSDRisRunning
    'PURPOSE: Determine if PowerSDR is running in order to know if connecting to the database is allowed
    'ALGORITHM:
    '       1. GET the processes named "PowerSDR"
    '       2. IF a process is found, PowerSDR is running
    '       3. RETURN results
    'INPUT / OUTPUT: (none)
    'RETURNS: True if PowerSDR is running; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function PowerSDRisRunning() As Boolean
        Try
            Dim MyProcesses() As System.Diagnostics.Process = _
                System.Diagnostics.Process.GetProcessesByName("PowerSDR")
            Return Not IsNothing(MyProcesses(0))

        Catch ex As Exception
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: SaveSetupData
    'PURPOSE: Save the current setup data definition
    'ALGORITHM:
    '       1. ISSUE an error if the input parameters are not valid
    '       2. CALL SaveXMLdata to write the setup data to the specified file
    '       3. RETURN results
    'INPUT / OUTPUT:
    '       FileName = File to write the data definition to
    '       ds = Dataset holding the definition to write
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function SaveSetupData(ByVal FileName As String, _
        ByRef ds As DataSet, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            If IsNothing(ds) Then Throw New ApplicationException( _
                "Setup dataset is not valid.")
            If IsNothing(ds.Tables("TablePermissions")) Then Throw New ApplicationException( _
                "Setup data table ""TablePermissions"" is not valid.")
            If IsNothing(ds.Tables("RecordPermissions")) Then Throw New ApplicationException( _
                "Setup data table ""RecordPermissions"" is not valid.")
            If IsNothing(ds.Tables("SetupData")) Then Throw New ApplicationException( _
                "Setup data table ""SetupData"" is not valid.")

            'Write the data file
            Return SaveXMLdata(FileName, ds, ErrMsg)

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: SaveXMLdata
    'PURPOSE: Save an XML file from a dataset
    'ALGORITHM:
    '       1. IF the output file already exists THEN delete it
    '       2. CREATE the output file (overwrite any existing file)
    '       3. IF error THEN return error message
    '       4. RETURN success return code
    'INPUT / OUTPUT:
    '       FileName = Name of the XML file to open
    '       ds = Dataset holding the data
    '       ErrMsg = Error message if an error occurs
    'RETURNS: True if successful; false otherwise
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function SaveXMLdata(ByVal FileName As String, _
        ByRef ds As DataSet, _
        Optional ByRef ErrMsg As String = "") As Boolean

        Try
            'IF the file exists THEN
            If My.Computer.FileSystem.FileExists(FileName) Then
                'Delete it
                My.Computer.FileSystem.DeleteFile(FileName)
            End If

            'Write the data file
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            Return True

        Catch ex As Exception
            ErrMsg = "Error saving data to XML file """ & FileName & ":  " & ex.Message
            Return False

        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: VersionToInteger
    'PURPOSE: Convert a version string to an integer for easy compare
    'ALGORITHM: 
    '       1. EXTRACT three parts of version number from version string
    '       2. RETURN the version number
    'INPUT / OUTPUT:  
    '       VerStr:  Version string, eg, "1.0.0"
    'RETURNS: Integer version number, eg, 10000 for version 1.0.0
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Function VersionToInteger(ByVal VerStr As String) As Integer
        Dim astr() As String = Split(VerStr, ".")
        ReDim Preserve astr(2)
        Return 10000 * CInt(astr(0)) + 100 * CInt(astr(1)) + CInt(astr(2))

    End Function

#End Region           'Program setup at start of program

#Region "Global Program Variables"

    Public MyVersion As String = ""
    Public MyFullName As String = ""
    Public MyName As String = ""
    Public MyPath As String = ""
    Public MyDataPath As String = ""
    Public MyReleaseDate As String = ""
    Public MyCopyright As String = ""
    Public MyDescription As String = ""
    Public MyProductName As String = ""
    Public MyTitle As String = ""
    Public AbortProgram As Boolean = False      'TRUE if program is aborting
    Public ExitInProgress As Boolean = False    'TRUE if the program is in the process of exiting

#End Region         'Global program variables

#Region "Program Initialization / Exit"

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: InitializeProgramCopyright
    'PURPOSE: Initialize the program copyright
    'ALGORITHM:
    '       1. GET program file time and copyright
    '       2. IF the copyright is not specified THEN:
    '           COPYRIGHT is "Copyright YYYY" using the program file year
    '       3. ELSEIF the program copyright is "Copyright YYYY" THEN
    '           COPYRIGHT is as specified
    '       4. ELSEIF the program copyright is "YYYY" THEN
    '           COPYRIGHT is the year
    '       5. ELSE
    '           COPYRIGHT is "Copyright YYYY" using the program file year
    '       END IF
    '       6. IF the copyright ends with "(date)" THEN
    '           RELEASE is the date, or the program file date if invalid
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub InitializeProgramCopyright()
        Dim strTemp As String = ""      'Input copyright string specified in project properties
        Dim PFT As Date = FileDateTime(Application.ExecutablePath)
        strTemp = My.Application.Info.Copyright
        Dim i As Integer
        Dim strTemp2 As String

        'If error or not specified, use program file timestamp
        If strTemp = "" Then
            MyCopyright = "Copyright " & Format(PFT, "yyyy")
        ElseIf strTemp Like "Copyright*####*" Then
            'Copyright is specified correctly
            MyCopyright = strTemp
        ElseIf strTemp Like "####*" Then
            MyCopyright = Left(strTemp, 4)
        Else
            'Copyright not recognized:  use program file timestamp
            MyCopyright = "Copyright " & Format(PFT, "yyyy")
        End If

        If strTemp Like "*(*)" Then
            i = InStr(strTemp, "(")
            MyCopyright = Trim(Left(strTemp, i - 1))
            strTemp2 = Mid(strTemp, i + 1)
            strTemp2 = Left(strTemp2, Len(strTemp2) - 1)
            If IsDate(strTemp2) Then
                MyReleaseDate = Format(CDate(strTemp2), "MMMM dd, yyyy")
            Else
                MyReleaseDate = Format(PFT, "MMMM dd, yyyy")
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: InitializeProgramName
    'PURPOSE: Initialize the program name and file locations for later reference
    'ALGORITHM:
    '       1. GET program name (assembly name)
    '       2. GET program file name and path
    '       3. GET program folder (assembly folder)
    '       4. GET program description and product name from project properties Assembly Information
    'INPUT / OUTPUT: 
    '       MyName = Name of assembly
    '       MyFullName = Fully qualified name and path of assembly
    '       MyPath = Folder containing assembly file
    '       MyDescription = Description field in Project Properties Assembly Information
    '       MyProductName = Product Name field in Project Properties Assembly Information
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub InitializeProgramName()
        MyName = My.Application.Info.AssemblyName
        MyFullName = Application.ExecutablePath
        MyPath = My.Application.Info.DirectoryPath & "\"
        MyDataPath = _
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & _
            My.Application.Info.Trademark & "\" & MyName & "\"
        MyDescription = My.Application.Info.Description
        MyProductName = My.Application.Info.ProductName
        MyTitle = My.Application.Info.Title
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: IntitializeProgramVersion
    'PURPOSE: Initialize the program version information
    'ALGORITHM:
    '       1. Parse product version to locate the dots
    '       2. Set MyVersion to the version truncated at the specified dot
    'CALLING VARIABLES: 
    '       LastDotPos:  Position (1-3) where version number is truncated
    'INPUT / OUTPUT: 
    '       MyVersion = Program version
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub InitializeProgramVersion(Optional ByVal LastDotPos As Integer = 2)
        Dim Pos1, Pos2, Pos3, Pos4 As Integer
        Dim strTemp As String = Application.ProductVersion

        Pos1 = InStr(strTemp, ".")
        Pos2 = InStr(Pos1 + 1, strTemp, ".")
        Pos3 = InStr(Pos2 + 1, strTemp, ".")

        Select Case LastDotPos
            Case 1
                MyVersion = Left(strTemp, Pos1 - 1)
            Case 2
                MyVersion = Left(strTemp, Pos2 - 1)
            Case 3
                MyVersion = Left(strTemp, Pos3 - 1)
            Case 4
                MyVersion = Left(strTemp, Pos4 - 1)
        End Select

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: ExitProgram
    'PURPOSE: Exit program
    'ALGORITHM:
    '       1. CLOSE any open forms
    '       2. SAVE settings if specified
    '       3. TERMINATE program
    'CALLING VARIABLES:  SaveSettings - Flag, TRUE to save program settings
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub ExitProgram(Optional ByVal SaveSettings As Boolean = False)

        ExitInProgress = True               'Exit in progress

        While Application.OpenForms.Count > 0               'Close open forms
            Application.OpenForms.Item(0).Close()
        End While
        If SaveSettings = True Then My.Settings.Save()      'Save settings
        End                                                 'End program

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: GetLatestVersionInfo
    'PURPOSE: FIND latest program version from webserver info file
    'INPUT / OUTPUT:
    '       DataURL = web address specifying program address
    '           Data file is assumed to be named "version.xml"
    '       LatestInfo = Defining strucVersionInfo data structure
    '           DataOK:  TRUE if information was retrieved successfully or was 
    '                           already in the structure; FALSE indicates an error
    '           ProgramDate:  If DataOK is true, defines date of the latest programversion
    '           ProgramVersion:  If DataOK is True, says the latest program version 
    '           SetupDataDate:  If DataOK is True, says the latest setup data date
    '           SetupDataVersion:  If DataOK is true, says the latest setup data version
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub GetLatestVersionInfo(ByVal DataURL As String, _
        ByRef LatestInfo As strucVersionInfo, _
        Optional ByRef ErrMsg As String = "")

        Dim reader As XmlReader = Nothing
        Dim stream As System.IO.Stream = Nothing
        Dim objWebClient As New System.Net.WebClient

        Try
            If Microsoft.VisualBasic.Right(DataURL, 1) <> "/" Then DataURL &= "/"       'Ensure the URL ends properly

            'Load the latest data
            Dim MyUri As New Uri(DataURL)
            Dim MyVersionUri As New Uri(MyUri, "version.xml")
            stream = objWebClient.OpenRead(MyVersionUri)

            Dim settings As New XmlReaderSettings()
            settings.ConformanceLevel = ConformanceLevel.Fragment
            settings.IgnoreWhitespace = True
            settings.IgnoreComments = True

            'Parse and load the data found in the file into an array
            reader = XmlReader.Create(stream, settings)
            Dim arr(,) As String = Nothing
            Dim i As Integer = 0
            While reader.Read()
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        ReDim Preserve arr(1, i)
                        arr(0, i) = reader.Name
                    Case XmlNodeType.Text
                        arr(1, i) = reader.Value
                        i = i + 1
                End Select
            End While
            reader.Close()

            'Extract variables we want
            For i = 0 To i - 1
                Select Case arr(0, i)
                    Case "pgm_date"
                        LatestInfo.ProgramDate = arr(1, i)
                    Case "pgm_ver"
                        LatestInfo.ProgramVersion = arr(1, i)
                    Case "data_date"
                        LatestInfo.SetupDataDate = arr(1, i)
                    Case "data_ver"
                        LatestInfo.SetupDataVersion = arr(1, i)
                End Select
            Next

            LatestInfo.DataOK = True        'Signal success

        Catch ex As System.Net.WebException
            ErrMsg = "Error getting version info file from the web site." & vbCrLf & vbCrLf & _
                "URL = " & DataURL & "version.xml" & vbCrLf & vbCrLf & ex.Message
            LatestInfo.DataOK = False

        Finally
            'Release the file and the connection also when the file can't be read
            If reader IsNot Nothing Then reader.Close()
            If stream IsNot Nothing Then stream.Close()
            objWebClient.Dispose()

        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: UpdateProgramVersion
    'PURPOSE: Check for and update an out-of-date program version
    'ALGORITHM:
    '       1. IF version info is not already loaded THEN
    '           CALL GetLatestVersionInfo to get the latest version information
    '       2. IF a later version is available THEN 
    '           ASK user if he wants to download the installation package for the latest program version
    '       ELSEIF IsAutoUpdateCheck is true THEN
    '           PROCEDURE DONE:  Return to calling module and continue
    '       ELSE (i.e., it is requested update)
    '           ASK user if he wants to download the installation package anyway
    '       END IF
    '       3. DOWNLOAD program installation package to the Windows Desktop if specified by user
    '       4. ASK user if he wants to install the new version now
    '       5. RUN the installation package and CLOSE program if specified by user
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub UpdateProgramVersion( _
        ByVal IsAutoUpdateCheck As Boolean, _
        ByVal MyURL As String, _
        ByRef MyLatestInfo As strucVersionInfo, _
        ByRef FormLocation As Point, _
        ByRef FormSize As Size)

        Try
            Dim frmDialog_Buttons() As String = Nothing
            Dim frmDialog_ReturnValues() As DialogResult = Nothing
            Dim strMsg As String = ""
            Dim MyDialogMsg As String = ""
            Dim UpdateRequested As Boolean = False
            Dim ErrMsg As String = ""

            strMsg = "Your current program version is v" & MyVersion & "."

            If Not MyLatestInfo.DataOK Then
                frmMessage.SetDisplayParameters("Getting latest version information....", _
                    FormLocation, FormSize)
                GetLatestVersionInfo(MyURL, MyLatestInfo, ErrMsg)
                frmMessage.Close()
                If Not MyLatestInfo.DataOK Then
                    ErrMsg = "There was an error getting the latest program version number " & _
                        "from the website." & vbCrLf & vbCrLf & "Please notify MiroLix Systems " & _
                        "about this problem:  support@mirolix.com" & vbCrLf & vbCrLf & "ERROR:  " & ErrMsg
                    Throw New ApplicationException(ErrMsg)
                End If
            End If

            'Check for a newer program version
            If VersionToInteger(MyLatestInfo.ProgramVersion) > VersionToInteger(MyVersion) Then
                strMsg &= vbCrLf & vbCrLf & _
                    "There is anewer version of the program available (v" & MyLatestInfo.ProgramVersion & _
                    ")." & vbCrLf & vbCrLf & "Do you wish to download the new installation package now?"

                frmDialog_Buttons = {"No", "Yes"}
                frmDialog_ReturnValues = {DialogResult.No, DialogResult.Yes}
                frmDialog.SetDisplayParameters(frmDialog_Buttons, frmDialog_ReturnValues, FormLocation, FormSize, strMsg)
                frmDialog.ShowDialog()
                UpdateRequested = (frmDialog.DialogResult = DialogResult.Yes)

            ElseIf IsAutoUpdateCheck Then
                'Program is up to date at startup:  don't load the latest version
                UpdateRequested = False

            Else
                'Not in startup mode:  ask user how to proceed
                strMsg &= vbCrLf & vbCrLf & "Your current program is up to date." & vbCrLf & vbCrLf & _
                    "Do you want to download the program installation package anyway?"

                frmDialog_Buttons = {"No", "Yes"}
                frmDialog_ReturnValues = {DialogResult.No, DialogResult.Yes}
                frmDialog.SetDisplayParameters(frmDialog_Buttons, frmDialog_ReturnValues, FormLocation, FormSize, strMsg)
                frmDialog.ShowDialog()
                UpdateRequested = (frmDialog.DialogResult = DialogResult.Yes)
            End If

            If UpdateRequested Then
                'Download to Desktop the latest install file
                frmMessage.SetDisplayParameters("Downloading installation package....", _
                    FormLocation, FormSize)
                If Not GetFileFromInternet(MyURL, MyName & "Setup.exe", _
                    My.Computer.FileSystem.SpecialDirectories.Desktop, True, ErrMsg) Then
                    ErrMsg = "There was an error downloading the new installation package " & _
                        "from the website." & vbCrLf & vbCrLf & "Please notify MiroLix Systems " & _
                        "about this problem:  support@mirolix.com" & vbCrLf & vbCrLf & "ERROR:  " & ErrMsg
                    Throw New ApplicationException(ErrMsg)
                End If
                frmMessage.Close()

                'Ask to run install program
                frmDialog_Buttons = {"No", "Yes"}
                frmDialog_ReturnValues = {DialogResult.No, DialogResult.Yes}
                MyDialogMsg = "The installation package for the latest version of SDRDataTransfer has " & _
                    "been downloaded and placed on your desktop." & vbCrLf & vbCrLf & _
                    "Do you want to install the new version now?"
                frmDialog.SetDisplayParameters(frmDialog_Buttons, frmDialog_ReturnValues, FormLocation, FormSize, MyDialogMsg)
                frmDialog.ShowDialog()
                If frmDialog.DialogResult = Windows.Forms.DialogResult.Yes Then
                    frmMessage.SetDisplayParameters("SDRDataTransfer is shutting down....", _
                        FormLocation, FormSize)
                    TimeDelay(2, False)
                    Dim strFileName As String = My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & MyName & "Setup.exe"
                    Shell("""" & strFileName & """", vbMinimizedFocus)     'Quoted:  the Desktop path may hold spaces
                    ExitProgram(False)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PROGRAM UPDATE ERROR!")
        End Try

        If frmMessage.Visible Then frmMessage.Close()

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: UpdateSetupData
    'PURPOSE: Check for and update an out-of-date setup data file
    'ALGORITHM:
    '       1. GET latest setup data date from the latest version info (MyLatestInfo) or from
    '       internet if not already loaded
    '       2. IF latest setup data is newer THEN ASK user if he wants to load it
    '          ELSEIF not IsAutoUpdateCheck THEN ASK user if he wants to re-load it anyway
    '       3. IF user requests update THEN:
    '           RENAME current setup data file to the backup file
    '           SAVE or download the latest setup data to the setup data file
    '           LOAD the setup data
    '       4. NOTIFY user if an error occurs
    'INPUT / OUTPUT:
    '       IsAutoUpdateCheck: True If program is checking for updates at startup 
    '           False if user is requesting update from Settings menu
    '       MyLatestInfo:  Define latest version info structure (see above)
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub UpdateSetupData( _
        ByVal IsAutoUpdateCheck As Boolean, _
        ByVal MyLatestInfo As strucVersionInfo, _
        ByRef FormLocation As Point, _
        ByRef FormSize As Size)

        Try
            Dim UpdateRequested As Boolean = False
            Dim dsLatest As DataSet = Nothing
            Dim LatestSetupDataDate As Date
            Dim strMsg As String = ""
            Dim frmDialog_Buttons() As String = Nothing
            Dim frmDialog_ReturnValues() As DialogResult = Nothing
            Dim IsUpToDate As Boolean = False
            Dim ErrMsg As String = ""

            strMsg = "Your current setup data is dated " & _
                Format(Settings_SetupDataDate, "MMMM dd, yyyy") & _
                " and is current through PowerSDR v" & Settings_SetupDataVersion & "."

            If MyLatestInfo.DataOK Then
                LatestSetupDataDate = MyLatestInfo.SetupDataDate
                IsUpToDate = False
            Else
                'Get the latest timestamp for the setup data
                frmMessage.SetDisplayParameters("Checking Setup Data....", _
                    FormLocation, FormSize)
                Dim TblNames() As String = Nothing
                If Not GetSetupDataFromInternet(Settings_SetupDataURL, MyDataPath, "Temp" & MyName & ".xml", _
                    dsLatest, TblNames, ErrMsg) Then Throw New ApplicationException(ErrMsg)
                frmMessage.Close()
                Dim drSetup() As DataRow = dsLatest.Tables("SetupData").Select("SetupParameter = 'Setup Data Date'")
                If drSetup.Length = 0 Then
                    ErrMsg = "Setup Data Date not found in latest setup data!" & vbCrLf & vbCrLf & _
                        "Please notify MiroLix Systems about this problem:  support@mirolix.com"
                    Throw New ApplicationException(ErrMsg)
                End If
                LatestSetupDataDate = drSetup(0)("ParameterValue")
                IsUpToDate = True
            End If

            'IF the setup data is out of date
            If Settings_SetupDataDate < LatestSetupDataDate Then
                strMsg &= vbCrLf & vbCrLf & "There is newer setup data available dated " & _
                    Format(LatestSetupDataDate, "MMMM dd, yyyy") & "." & vbCrLf & vbCrLf & _
                    "Do you wish to load the new setup data now?"
                frmDialog_Buttons = {"No", "Yes"}
                frmDialog_ReturnValues = {DialogResult.No, DialogResult.Yes}
                frmDialog.SetDisplayParameters(frmDialog_Buttons, frmDialog_ReturnValues, FormLocation, FormSize, strMsg)
                frmDialog.ShowDialog()
                UpdateRequested = (frmDialog.DialogResult = DialogResult.Yes)

            ElseIf IsAutoUpdateCheck Then
                UpdateRequested = False

            Else
                strMsg &= vbCrLf & vbCrLf & "Your current setup data is up to date." & vbCrLf & vbCrLf & _
                    "Do you want to re-load the setup data anyway?"
                frmMessage.Close()
                frmDialog_Buttons = {"No", "Yes"}
                frmDialog_ReturnValues = {DialogResult.No, DialogResult.Yes}
                frmDialog.SetDisplayParameters(frmDialog_Buttons, frmDialog_ReturnValues, FormLocation, FormSize, strMsg)
                frmDialog.ShowDialog()
                UpdateRequested = (frmDialog.DialogResult = DialogResult.Yes)
            End If

            If UpdateRequested Then
                'Save the data in the parent folder and copy current setup file to parent folder as backup
                Dim strBackup As String = MyName & "(Backup).xml"

                'Save current setup data file to parent folder as backup
                If My.Computer.FileSystem.FileExists(MyDataPath & strBackup) Then _
                    My.Computer.FileSystem.DeleteFile(MyDataPath & strBackup)
                My.Computer.FileSystem.RenameFile(SetupFileName(True), strBackup)

                'Save latest setup data to current setup data folder
                If IsUpToDate Then
                    If Not SaveSetupData(SetupFileName(True), dsLatest, ErrMsg) Then Throw New ApplicationException(ErrMsg)
                Else
                    frmMessage.SetDisplayParameters("Getting latest setup data from internet.....", _
                        FormLocation, FormSize)
                    If Not GetFileFromInternet(Settings_SetupDataURL, SetupFileName(False), MyDataPath, True, ErrMsg) Then _
                        Throw New ApplicationException(ErrMsg)
                    frmMessage.Close()
                End If

                If Not LoadSetupData(ErrMsg) Then Throw New ApplicationException(ErrMsg)

            End If

        Catch ex As Exception
            MsgBox("There was an error updating the setup data." & vbCrLf & vbCrLf & _
                "Please e-mail this error message to:  support@mirolix.com." & _
                vbCrLf & vbCrLf & "PROCEDURE:  UpdateSetupData" & vbCrLf & "ERROR:  " & ex.Message, _
                MsgBoxStyle.Exclamation, "INTERNET ERROR!")
        End Try

        If frmMessage.Visible Then frmMessage.Close()

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: InitializeProgramInfo
    'PURPOSE: Initialize the program title and file locations in global variables for later reference
    'ALGORITHM:
    '       1. CALL InitializeProgramCopyright to initialize the program copyright and release date
    '       2. CALL InitializeProgramName to initialize the fields relating to name and location
    '       3. CALL InitializeProgramVersion to initialize the program version number fields
    'CALLING VARIABLES: 
    '       LastDotPos:  Position in version string where to truncate the version
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub InitializeProgramInfo(Optional ByVal LastDotPos As Integer = 2)

        InitializeProgramCopyright()
        InitializeProgramName()
        InitializeProgramVersion(LastDotPos)

    End Sub

#End Region                         'Program initialization at start of program

#Region "Utilities"

    '-----------------------------------------------------------------------------------------------------------------------
    'NAME: TimeDelay
    'PURPOSE: Implement a time delay
    'ALGORITHM:
    '       1. CREATE two date variables, each holding the current day
    '       2. ADD time delay to the second variable to get desired end time
    '       3. WAIT until current time is later than calculated end time
    'NOTE: dt = 0.05 gives minimum time delay.  Only accurate to milliseconds.
    'INPUT / OUTPUT:
    '       dt = Time delay (sec); between 0.05 and 86400 seconds
    '       EventsOK:
    '           True = (default)    Windows.Forms.Application.DoEvents is called inside of
    '                               the time delay loop
    '           False = "DoEvents" is not called
    '-----------------------------------------------------------------------------------------------------------------------
    Friend Sub TimeDelay(ByRef dt As Single, _
        Optional ByRef EventsOK As Boolean = True)

        Dim dt1, t1 As Double                           'Initial date / time
        dt1 = Today.ToOADate                            'Initial day
        t1 = Microsoft.VisualBasic.DateAndTime.Timer    'Initial time
        If Not (Date.FromOADate(dt1) = Today) Then      'Ensure we're on the current day
            dt1 = Today.ToOADate                        'Initial day
            t1 = Microsoft.VisualBasic.DateAndTime.Timer 'Initial time
        End If
        Dim TimeEnd As Double                           'Calculated time end (OADate value)
        TimeEnd = dt1 + (t1 + dt) / 86400               'Calculate time end
        While Date.FromOADate(Today.ToOADate + Microsoft.VisualBasic.DateAndTime.Timer / 86400) < Date.FromOADate(TimeEnd)
            If EventsOK Then Application.DoEvents()
        End While

    End Sub

#End Region

End Module
