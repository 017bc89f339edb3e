''' <summary>
''' The MDI host and main window. Every screen is one of its children. At start it opens the
''' access log, sets the start-up folders, reads the mode file and the folder list, scans the data
''' folder and shows the home screen MainForm12.
''' </summary>
Public NotInheritable Class AppHost

#Region "Form Instance Code"
    Shared _defaultInstance As AppHost

    Public Shared Function GetInstance() As AppHost
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            _defaultInstance = New AppHost()
        End If
        Return _defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As AppHost)
        _defaultInstance = value
    End Sub

    ''' <summary>The host under the name the licence dialog uses.</summary>
    Public Shared Function aje() As AppHost
        Return GetInstance()
    End Function
#End Region

    Public Sub New()
        InitializeComponent()
        If _defaultInstance Is Nothing Then _defaultInstance = Me
    End Sub

    Private Sub AppHost_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConfigFileLoader.DefaultFolder = CurDir() & IO.Path.DirectorySeparatorChar
        ConfigFileLoader.LogFilePath = ConfigFileLoader.DefaultFolder & "access.log"
        ReportBuilder.LogFileNumber = FreeFile()
        FileOpen(ReportBuilder.LogFileNumber, ConfigFileLoader.LogFilePath, OpenMode.Output)
        ReportBuilder.MachineName = Environment.MachineName
        ReportBuilder.ReportName = String.Empty
        ReadModeFile()
        ConfigFileLoader.ReadListFile()
        ConfigFileLoader.ScanFolder(ConfigFileLoader.ReferenceFile)
        ShowMainWindow()
    End Sub

    ''' <summary>
    ''' Reads the LIFO/FIFO mode file of the start-up folder, as the mode menu of MainForm12 does.
    ''' </summary>
    Private Sub ReadModeFile()
        Dim modeFile As String = Application.StartupPath & StringTable.GetString(1771172896)
        If Not ReportBuilder.FileOrDirectoryExists(modeFile) Then Exit Sub
        For Each MStr As String In IO.File.ReadAllLines(modeFile)
            Dim line As String = UCase(MStr)
            If InStr(line, StringTable.GetString(1771172917)) > 0 Then
                If InStr(line, StringTable.GetString(1771172869)) > 0 Then ReportBuilder.FetchSwitch = 1
                If InStr(line, StringTable.GetString(1771170788)) > 0 Then ReportBuilder.FetchSwitch = 0
            End If
            If InStr(line, StringTable.GetString(1771172886)) > 0 And InStr(line, StringTable.GetString(1771172964)) > 0 Then
                If InStr(line, StringTable.GetString(1771172869)) > 0 Then ReportBuilder.DisableUpdates = 1
                If InStr(line, StringTable.GetString(1771172895)) > 0 Then ReportBuilder.DisableUpdates = 0
            End If
            If InStr(line, StringTable.GetString(1771155405)) > 0 Then
                ReportBuilder.SeparatorPosition = InStr(1, MStr, StringTable.GetString(1771160615), CompareMethod.Binary)
                ' The value follows the whole separator; with none, the whole line is the value.
                If ReportBuilder.SeparatorPosition > 0 Then ReportBuilder.SeparatorPosition += Len(StringTable.GetString(1771160615)) - 1
                If Len(MStr) > ReportBuilder.SeparatorPosition Then ReportBuilder.ProxyHost = Trim(Mid(MStr, ReportBuilder.SeparatorPosition + 1))
            End If
        Next
    End Sub

    ''' <summary>Shows the home screen, the company tree.</summary>
    Public Sub ShowMainWindow()
        MainForm12.GetInstance().Show()
        MainForm12.GetInstance().BringToFront()
    End Sub

    ''' <summary>A child closed: the open company's work panel comes back.</summary>
    Public Sub RefreshMenus()
        Dim panel As MainForm4 = MdiChildren.OfType(Of MainForm4)().FirstOrDefault()
        If panel IsNot Nothing Then
            panel.Show()
            panel.BringToFront()
        Else
            ShowMainWindow()
        End If
    End Sub

    ''' <summary>Repaints the host while a long run goes on.</summary>
    Public Sub RefreshScreen()
        Refresh()
        Application.DoEvents()
    End Sub

    Public Sub WriteINIfile()
        ConfigFileLoader.SaveSettings()
    End Sub

    ''' <summary>
    ''' After a new data folder was applied (and before the licence dialog ends the program): saves
    ''' the settings and rebuilds the open home screen's tree from the new scan.
    ''' </summary>
    Public Sub ajg()
        WriteINIfile()
        Dim home As MainForm12 = MdiChildren.OfType(Of MainForm12)().FirstOrDefault()
        If home IsNot Nothing Then home.RefreshPageTree()
    End Sub

    Public Sub CloseAccessLog()
        FileClose(ReportBuilder.LogFileNumber)
    End Sub

    Public Sub RestoreStartupFolder()
        ChDir(ConfigFileLoader.DefaultFolder)
    End Sub

    Public Sub Shutdown()
        WriteINIfile()
        CloseAccessLog()
        RestoreStartupFolder()
    End Sub

    Private Sub ScreenMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintMenuItem.Click, MainForm3MenuItem.Click, MainForm8MenuItem.Click, MainForm6MenuItem.Click, MainForm7MenuItem.Click, MainForm9MenuItem.Click, MainForm18MenuItem.Click, ExportForm2MenuItem.Click, FtpDownloadMenuItem.Click, GridSelectionMenuItem.Click, WorkbookViewerMenuItem.Click
        Dim screen As Form
        If sender Is PrintMenuItem Then
            screen = PrintForm.GetInstance()
        ElseIf sender Is MainForm3MenuItem Then
            screen = MainForm3.GetInstance()
        ElseIf sender Is MainForm8MenuItem Then
            screen = MainForm8.GetInstance()
        ElseIf sender Is MainForm6MenuItem Then
            screen = MainForm6.Instance()
        ElseIf sender Is MainForm7MenuItem Then
            screen = MainForm7.GetInstance()
        ElseIf sender Is MainForm9MenuItem Then
            screen = MainForm9.GetInstance()
        ElseIf sender Is MainForm18MenuItem Then
            screen = MainForm18.getDefInstance()
        ElseIf sender Is ExportForm2MenuItem Then
            screen = ExportForm2.GetInstance()
        ElseIf sender Is FtpDownloadMenuItem Then
            screen = New FtpDownloadForm()
        ElseIf sender Is GridSelectionMenuItem Then
            screen = New GridSelectionForm()
        Else
            screen = New WorkbookViewerForm()
        End If
        screen.MdiParent = Me
        screen.Show()
    End Sub

    Private Sub AppHost_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Shutdown()
    End Sub
End Class
