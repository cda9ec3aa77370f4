<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Puts the program's data folder and the maker's website into folders of the test's own, and answers the program's
'questions and messages in place of the user
Friend Module Fixture

  Friend ReadOnly TestBin As String = AppDomain.CurrentDomain.BaseDirectory
  Friend SitePath As String
  Friend Answers As New Queue(Of String)
  Friend Shown As New List(Of String)          'Text of each question and title of each message shown

  'A data folder holding the shipped setup data, and a website holding the stand-in's files and a package
  Friend Sub NewProgramFolders()
    Dim Root As String = Path.Combine(Path.GetTempPath(), "sdrdt-" & Guid.NewGuid().ToString("N"))
    MyName = "SDRDataTransfer"
    MyVersion = "1.0"
    MyDataPath = Path.Combine(Root, "data") & "/"
    SitePath = Path.Combine(Root, "site") & "/"
    Directory.CreateDirectory(MyDataPath)
    Directory.CreateDirectory(SitePath)
    File.Copy(Path.Combine(TestBin, "SDRDataTransfer.xml"), SetupFileName(True))
    For Each f As String In Directory.GetFiles(Path.Combine(TestBin, "website"))
      File.Copy(f, SitePath & Path.GetFileName(f))
    Next
    File.Copy(Path.Combine(TestBin, "SDRDataTransfer.exe"), SitePath & "SDRDataTransferSetup.exe")
    Directory.CreateDirectory(Root & "/desktop")
    Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Root & "/desktop")
    LatestVersionInfo = Nothing
    Answers.Clear()
    Shown.Clear()
    Assert.True(LoadSetupData())
  End Sub

  Friend ReadOnly Property SiteURL As String
    Get
      Return New Uri(SitePath).AbsoluteUri
    End Get
  End Property

  'Answers each question with the next caption, and closes each message after noting its title
  Friend Sub AnswerWith(ParamArray Captions() As String)
    Answers = New Queue(Of String)(Captions)
    RemoveHandler Application.Idle, AddressOf Answer
    AddHandler Application.Idle, AddressOf Answer
  End Sub

  Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
    For Each f As Form In Application.OpenForms
      If Not f.Visible Then Continue For
      If TypeOf f Is frmDialog Then
        Dim dlg As frmDialog = DirectCast(f, frmDialog)
        Shown.Add(dlg.lblMessage.Text)
        For Each b As Button In dlg.pnlButtons.Controls
          If b.Text = Answers.Peek() Then Answers.Dequeue() : b.PerformClick() : Return
        Next
      ElseIf f.Modal Then
        Shown.Add(f.Text)
        f.Close()
        Return
      End If
    Next
  End Sub

End Module
