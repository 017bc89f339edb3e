Imports System.IO
Imports Xunit

''' <summary>
''' The start behind the licence gate (AppHost and the home screen MainForm12), the gate itself,
''' the data folder picker, the LIFO/FIFO mode menu, About, leaving the program and the access log.
''' </summary>
Public Class StartTests

    ''' <summary>Creates and shows the host as the program does behind the gate, from a fresh state.</summary>
    Private Shared Function StartHost() As AppHost
        ConfigFileLoader.ReferenceFile = Nothing
        ReportBuilder.BasePath = String.Empty
        Dim host As AppHost = AppHost.GetInstance()
        host.Show()
        Application.DoEvents()
        Return host
    End Function

    Private Shared Function NodeTexts() As String()
        Dim tree As NodeIndexTreeView = MainForm12.GetInstance().PageTree
        Return Enumerable.Range(0, tree.GetNodeCount2()).Select(Function(i) tree.GetNodeText(i)).ToArray()
    End Function

    ''' <summary>A leaf of the home tree: the folder, then the title, description and caption of its title file.</summary>
    Private Shared Sub AssertLeaf(ByVal folder As String, ByVal name As String, ByVal node As String)
        Dim t As String = StringTable.GetString(1771124959)
        Assert.Equal(folder & t & UCase(name) & "TITLE" & t & UCase(name) & "DESCRIPTION" & StringTable.GetString(1771124890) & UCase(name) & "CAPTION" & StringTable.GetString(1771124973), node)
    End Sub

    <Fact>
    Public Sub StartShowsTheHomeTreeOfTheDataFolder()
        Using data As New DataFolder(), closer As New DialogCloser()
            Dim a As String = data.AddCompany("CompanyA")
            Dim b As String = data.AddCompany("CompanyB")
            Dim host As AppHost = StartHost()
            Try
                Dim home As MainForm12 = MainForm12.GetInstance()
                Assert.True(home.Visible)
                Assert.Same(host, home.MdiParent)
                Assert.Equal(data.Root & Path.DirectorySeparatorChar, ConfigFileLoader.DefaultFolder)
                Dim nodes As String() = NodeTexts()
                Assert.Equal(2, nodes.Length)
                AssertLeaf(a, "CompanyA", nodes(0))
                AssertLeaf(b, "CompanyB", nodes(1))
            Finally
                host.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AccessLogRecordsTheStartScan()
        Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
            StartHost().Close()
            Dim log As String() = File.ReadAllLines(Path.Combine(data.Root, "access.log"))
            Assert.Contains(log, Function(line) line.StartsWith(StringTable.GetString(1771166149) & StringTable.GetString(1771165958) & data.Root & StringTable.GetString(1771171357)))
        End Using
    End Sub

    <Fact>
    Public Sub LicenceGateRefusesWithTheEmptyConfigKeys()
        Using closer As New DialogCloser()
            ' As the gate in My.Application's Startup calls it.
            Dim isValid As Boolean
            Assert.True(New TrialForm().CheckLicense(isValid))
            Assert.False(isValid)
        End Using
    End Sub

    <Fact>
    Public Sub RegisterButtonRefusesAnyKey()
        Using data As New DataFolder(), closer As New DialogCloser(), form As New TrialForm()
            ReportBuilder.BasePath = String.Empty
            form.Show()
            ' Even the digits the built-in key shows as.
            form.InputTextBox.Text = StringTable.drh(1771272496)
            ReportBuilder.cjk = String.Empty
            form.RegisterButton.PerformClick()
            Assert.Equal(StringTable.drh(1771162482), ReportBuilder.cjk)
            Assert.False(File.Exists(Path.Combine(data.Root, "applist.INI")))
        End Using
    End Sub

    <Fact>
    Public Sub ApplyingAnotherDataFolderWritesTheListAndRescans()
        Using data As New DataFolder(), closer As New DialogCloser()
            Dim a As String = data.AddCompany("first" & Path.DirectorySeparatorChar & "CompanyA")
            Dim x As String = data.AddCompany("second" & Path.DirectorySeparatorChar & "CompanyX")
            Dim second As String = Path.Combine(data.Root, "second")
            Dim host As AppHost = StartHost()
            Try
                Assert.Equal(2, NodeTexts().Length)
                MainForm12.GetInstance().HomeMenuItem.PerformClick()
                Dim picker As DirectoryPickerForm = DirectoryPickerForm.GetInstance()
                Assert.True(picker.Visible)
                picker.PathComboBox.Text = second
                picker.ApplyButton.PerformClick()
                Dim list As String() = File.ReadAllLines(Path.Combine(data.Root, "EXCEPTIONS.txt"))
                Assert.Equal(StringTable.GetString(1771166464) & second, list(2))
                Assert.Equal(second, list(3))
                Assert.Equal(x, ReportBuilder.FileNames(0))
                Assert.Equal("", ReportBuilder.FileNames(1))
                AssertLeaf(x, "CompanyX", Assert.Single(NodeTexts()))
            Finally
                host.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ApplyingAMissingFolderLeavesTheListAndTheScan()
        Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
            Dim host As AppHost = StartHost()
            Try
                Dim picker As DirectoryPickerForm = DirectoryPickerForm.GetInstance()
                picker.Show()
                picker.PathComboBox.Text = Path.Combine(data.Root, "missing")
                picker.ApplyButton.PerformClick()
                Assert.Contains(closer.Texts, Function(t) t.Contains(StringTable.drh(1771274338)))
                Assert.False(File.Exists(Path.Combine(data.Root, "EXCEPTIONS.txt")))
                Assert.Equal(Path.Combine(data.Root, "CompanyA"), ReportBuilder.FileNames(0))
            Finally
                host.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ModeMenuRewritesTheModeFile()
        Dim modeFile As String = Application.StartupPath & StringTable.GetString(1771172896)
        Dim fetchLine As String = StringTable.GetString(1771172917) & StringTable.GetString(1771172869)
        Dim proxyLine As String = StringTable.GetString(1771155405) & StringTable.GetString(1771160615) & "proxyhost"
        Dim fifoFile As String() = {fetchLine, StringTable.GetString(1771172886) & StringTable.GetString(1771172964) & StringTable.GetString(1771172895), proxyLine}
        File.WriteAllLines(modeFile, fifoFile)
        Try
            Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
                Dim host As AppHost = StartHost()
                Try
                    Dim home As MainForm12 = MainForm12.GetInstance()
                    ' The start read the mode file: FIFO, fetch on, the proxy.
                    Assert.True(home.ModeOffMenuItem.Checked)
                    Assert.Equal(1, ReportBuilder.FetchSwitch)
                    Assert.Equal("proxyhost", ReportBuilder.ProxyHost)

                    home.ModeOnMenuItem.PerformClick()
                    Assert.Equal(1, ReportBuilder.DisableUpdates)
                    Assert.True(home.ModeOnMenuItem.Checked)
                    Assert.Equal({fetchLine, StringTable.GetString(1771155008), proxyLine}, File.ReadAllLines(modeFile))

                    ' The written mode line carries its own token, not the key 1771172886 the rewrite keeps
                    ' lines by, so the other way is tried from the file as it was.
                    File.WriteAllLines(modeFile, fifoFile)
                    home.ModeOffMenuItem.PerformClick()
                    Assert.Equal(0, ReportBuilder.DisableUpdates)
                    Assert.True(home.ModeOffMenuItem.Checked)
                    Assert.Equal({fetchLine, StringTable.GetString(1771155342), proxyLine}, File.ReadAllLines(modeFile))

                    ' An empty mode file fails the rewrite; its files are closed, so the next choice rewrites.
                    File.WriteAllText(modeFile, "")
                    home.ModeOffMenuItem.PerformClick()
                    File.WriteAllLines(modeFile, fifoFile)
                    home.ModeOffMenuItem.PerformClick()
                    Assert.Equal({fetchLine, StringTable.GetString(1771155342), proxyLine}, File.ReadAllLines(modeFile))
                Finally
                    host.Close()
                End Try
            End Using
        Finally
            File.Delete(modeFile)
        End Try
    End Sub

    <Fact>
    Public Sub AboutMenuShowsTheAboutScreen()
        Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
            Dim host As AppHost = StartHost()
            Try
                Dim home As MainForm12 = MainForm12.GetInstance()
                home.BackMenuItem.PerformClick()
                Dim about As MainForm2 = MainForm2.GetDefaultInstance()
                Assert.False(home.Visible)
                Assert.True(about.Visible)
                Assert.Equal(ConfigFileLoader.DefaultFolder, about.txtComment.Text)
            Finally
                host.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShutdownWritesTheSettingsAndClosesTheLog()
        Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
            Dim host As AppHost = StartHost()
            Try
                ' A company is open (its folder is BasePath) and the current folder has moved on.
                ReportBuilder.BasePath = Path.Combine(data.Root, "CompanyA") & Path.DirectorySeparatorChar
                ChDir(Path.Combine(data.Root, "CompanyA"))
                ' What the home screen's Exit button does before it ends the process.
                host.Shutdown()
                Assert.Equal(data.Root, CurDir())
                Assert.True(File.Exists(Path.Combine(data.Root, "CompanyA", "applist.INI")))
                ' The log is closed: while open, it cannot be read (sharing violation).
                Assert.NotEmpty(File.ReadAllLines(Path.Combine(data.Root, "access.log")))
            Finally
                host.Close()
            End Try
        End Using
    End Sub

    ' The settings file the shutdown writes reads back into the same settings at the next load.
    <Fact>
    Public Sub SavedSettingsReadBackTheSame()
        Using data As New DataFolder("CompanyA")
            ReportBuilder.BasePath = Path.Combine(data.Root, "CompanyA") & Path.DirectorySeparatorChar
            ReportBuilder.PrintChoice = StringTable.GetString(1771160698)
            ReportBuilder.OptionB = 1
            ReportBuilder.FirstLevel = 2
            ReportBuilder.LastLevel = 5
            ReportBuilder.LayoutKind = 1
            ReportBuilder.LayoutVariant = 2
            ConfigFileLoader.SaveSettings()
            ReportBuilder.PrintChoice = ""
            ReportBuilder.OptionB = 0
            ReportBuilder.FirstLevel = 0
            ReportBuilder.LastLevel = 0
            ReportBuilder.LayoutKind = 0
            ReportBuilder.LayoutVariant = 0
            ConfigFileLoader.LoadSettings()
            Assert.Equal(StringTable.GetString(1771160698), ReportBuilder.PrintChoice)
            Assert.Equal(1, ReportBuilder.OptionB)
            Assert.Equal(2, ReportBuilder.FirstLevel)
            Assert.Equal(5, ReportBuilder.LastLevel)
            Assert.Equal(1, ReportBuilder.LayoutKind)
            Assert.Equal(2, ReportBuilder.LayoutVariant)
            ReportBuilder.PrintChoice = ""
            ReportBuilder.OptionB = 0
            ReportBuilder.FirstLevel = 0
            ReportBuilder.LastLevel = 0
            ReportBuilder.LayoutKind = 0
            ReportBuilder.LayoutVariant = 0
        End Using
    End Sub

    <Fact>
    Public Sub CloseMenuLeavesTheHomeScreenForTheMenu()
        Using data As New DataFolder("CompanyA"), closer As New DialogCloser()
            Dim host As AppHost = StartHost()
            Try
                Dim home As MainForm12 = MainForm12.GetInstance()
                home.CloseMenuItem.PerformClick()
                Assert.True(home.IsDisposed)
                Assert.Equal(1, ReportBuilder.GlobalExit)
                Assert.True(MainForm.GetInstance().Visible)
                Assert.Equal(Path.Combine(data.Root, "CompanyA") & StringTable.GetString(1771165662), ReportBuilder.CurrentFolder)
            Finally
                host.Close()
            End Try
        End Using
    End Sub
End Class
