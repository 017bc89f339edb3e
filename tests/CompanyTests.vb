Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>Open, define and work on a company (pool).</summary>
Public Class CompanyTests
    Implements IDisposable

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "lifo" & Guid.NewGuid().ToString("N"))
    Private ReadOnly closer As New DialogCloser()

    Public Sub New()
        Directory.CreateDirectory(root)
        ChDir(root)
        ConfigFileLoader.ReferenceFile = root
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHost.GetInstance().Close()
        closer.Dispose()
    End Sub

    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, Optional ByVal e As EventArgs = Nothing)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {If(e, EventArgs.Empty)})
        Application.DoEvents()
    End Sub

    ''' <summary>A left click on the node, in the order Mono raises it: mouse down, Click, mouse up (then NodeMouseClick).</summary>
    Private Shared Sub ClickNode(ByVal tree As NodeIndexTreeView, ByVal node As TreeNode)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, node.Bounds.X + 2, node.Bounds.Y + 2, 0)
        For Each method As String In {"OnMouseDown", "OnClick", "OnMouseUp"}
            Raise(tree, method, e)
        Next
    End Sub

    Private Function StartHost() As AppHost
        Dim host As AppHost = AppHost.GetInstance()
        host.Show()
        Application.DoEvents()
        Return host
    End Function

    ' The home tree lists the companies found in the data folder; clicking one loads that company and shows the work panel.
    <Fact>
    Public Sub ClickingACompanyInTheHomeTreeLoadsThatCompanyAndShowsTheWorkPanel()
        CompanyData.Create(root)
        ' A second company: TESTCO's definition and title files under another name.
        For Each name As String In {StringTable.GetString(1771165662) & StringTable.GetString(1771166345), StringTable.GetString(1771156827)}
            File.WriteAllText(Path.Combine(root, "OTHERCO") & name, File.ReadAllText(Path.Combine(root, CompanyData.CompanyName) & name).Replace(CompanyData.CompanyName, "OTHERCO"))
        Next
        AppHost.GetInstance().Close()   ' the fixture's load started the host: start again on both companies
        ReportBuilder.ReportName = ""
        StartHost()
        Dim tree As NodeIndexTreeView = MainForm12.GetInstance().PageTree
        Assert.Equal(2, tree.GetNodeCount2())
        ' Last node first: the index the tree starts with is the first node's.
        For Each node As TreeNode In tree.Nodes.Cast(Of TreeNode)().Reverse()
            Dim company As String = If(node.Text.Contains("OTHERCO"), "OTHERCO", CompanyData.CompanyName)
            ClickNode(tree, node)
            Assert.Equal(Path.Combine(root, company) & StringTable.GetString(1771165662), ReportBuilder.BasePath)
            Assert.Equal(company, ReportBuilder.ReportName)
            Assert.Equal(3, ReportBuilder.ItemCount)
            Assert.True(MainForm4.GetInstance().Visible)
        Next
        Assert.Equal(FormWindowState.Maximized, MainForm4.GetInstance().WindowState)
    End Sub

    ' A company whose definition file is missing opens empty, and the access log stays open.
    <Fact>
    Public Sub OpeningACompanyWithoutItsDefinitionFileKeepsTheAccessLog()
        Dim basePath As String = CompanyData.Create(root)
        StartHost()
        File.Delete(basePath & StringTable.GetString(1771166345))
        ' No file opened under the shared handle: 0, the number FileClose takes for every open file.
        ReportBuilder.FileHandle = 0
        ' The fixture's period lines would stop the load's date scan (its separator is a digit token).
        Array.Clear(ReportBuilder.InputLines, 0, ReportBuilder.InputLines.Length)
        Dim tree As NodeIndexTreeView = MainForm12.GetInstance().PageTree
        ClickNode(tree, tree.Nodes(0))
        Assert.Equal(0, ReportBuilder.ItemCount)
        AppHost.GetInstance().CloseAccessLog()
        ' Each load (the fixture's and the click's) logs its settings at its start and again at its end.
        Dim log As String() = File.ReadAllLines(ConfigFileLoader.LogFilePath)
        Assert.Equal(2, log.Count(Function(line) line.StartsWith(StringTable.GetString(1771164903))))
        Assert.Equal(2, log.Count(Function(line) line.StartsWith(StringTable.GetString(1771163994))))
    End Sub

    ''' <summary>The company loaded (fixture, as opening it from the home tree does) and its work panel up.</summary>
    Private Function OpenCompany() As MainForm4
        CompanyData.Create(root)
        Dim panel As MainForm4 = MainForm4.GetInstance()
        panel.Show()
        Application.DoEvents()
        Return panel
    End Function

    ' The work panel shows the open company and its folder; its buttons open the jobs' screens
    ' (SecondaryButton: the data-entry worksheet, PrimaryButton: the opening worksheet).
    <Fact>
    Public Sub WorkPanelShowsTheCompanyAndItsButtonsOpenTheJobs()
        Dim panel As MainForm4 = OpenCompany()
        Raise(panel, "OnActivated")
        Assert.Equal(CompanyData.CompanyName, panel.OptionTwoMenuItem.Text)
        Assert.Equal(StringTable.GetString(1771306583) & ReportBuilder.BasePath, panel.SettingsMenuItem.Text)
        panel.FourthButton.PerformClick()
        Assert.True(MainForm16.GetInstance().Visible)
    End Sub

    ' "User Details" lists the items; an item added in the sheet is saved into the company file by Save.
    <Fact>
    Public Sub UserDetailsSavesAnAddedItemIntoTheCompanyFile()
        Dim panel As MainForm4 = OpenCompany()
        panel.FourthButton.PerformClick()
        Dim details As MainForm16 = MainForm16.GetInstance()
        Assert.Equal("POOL 2", details.ReportView.ActiveWorkbook.Worksheets(0).Cells(2, 1).Text)
        details.ReportView.ActiveSheetIndex = 1
        details.ReportView(5, 1) = 4
        details.ReportView.SetFormattedCell(5, 2, "POOL 4")
        details.txteradd.PerformClick()
        Assert.Equal(4, ReportBuilder.ItemCount)
        Dim written As String = File.ReadAllText(ReportBuilder.BasePath & StringTable.GetString(1771166345))
        Assert.Contains("4   POOL 4", written)
        Assert.Contains(CompanyData.CompanyName, written)
        Assert.False(details.Visible)
    End Sub

    ' An item numbered past the rows below it keeps its text on Save, though a later blank row has its number.
    <Fact>
    Public Sub UserDetailsKeepsAnItemNumberedPastTheRowsBelowIt()
        Dim panel As MainForm4 = OpenCompany()
        panel.FourthButton.PerformClick()
        Dim details As MainForm16 = MainForm16.GetInstance()
        details.ReportView.ActiveSheetIndex = 1
        details.ReportView(5, 1) = 7
        details.ReportView.SetFormattedCell(5, 2, "POOL 7")
        details.txteradd.PerformClick()
        Assert.Equal("POOL 7", ReportBuilder.ItemTexts(7))
        Assert.Contains("7   POOL 7", File.ReadAllText(ReportBuilder.BasePath & StringTable.GetString(1771166345)))
    End Sub

    ' An item number past the item slots is shown on Save; nothing is written and the sheet stays open.
    <Fact>
    Public Sub UserDetailsShowsAnItemNumberPastTheSlotsAndWritesNothing()
        Dim panel As MainForm4 = OpenCompany()
        panel.FourthButton.PerformClick()
        Dim details As MainForm16 = MainForm16.GetInstance()
        Dim definition As String = ReportBuilder.BasePath & StringTable.GetString(1771166345)
        Dim before As String = File.ReadAllText(definition)
        details.ReportView.ActiveSheetIndex = 1
        details.ReportView(5, 1) = 200
        details.ReportView.SetFormattedCell(5, 2, "POOL 200")
        details.txteradd.PerformClick()
        Assert.Contains(closer.Texts, Function(t) t.Contains(New IndexOutOfRangeException().Message))
        Assert.True(details.Visible)
        Assert.Equal(before, File.ReadAllText(definition))
    End Sub

    ' The data-entry worksheet lists the company's items for the current period.
    <Fact>
    Public Sub DataEntryWorksheetListsTheItems()
        Dim panel As MainForm4 = OpenCompany()
        panel.SecondaryButton.PerformClick()
        Dim sheet As WorkbookForm3 = WorkbookForm3.GetInstance()
        Dim texts As String = String.Join("|", Enumerable.Range(0, 20).SelectMany(Function(r) Enumerable.Range(0, 8).Select(Function(c) sheet.WorkbookView.ActiveWorksheet.Cells(r, c).Text)))
        Assert.Contains("POOL 1", texts)
        Assert.Contains("POOL 3", texts)
    End Sub

    ' The new LIFO opening worksheet shows its entry columns (B-E), saves to the company folder and brings up the report buttons.
    <Fact>
    Public Sub OpeningWorksheetSaveWritesTheWorkbookAndShowsTheReportButtons()
        Dim panel As MainForm4 = OpenCompany()
        panel.ReportButton1.Visible = False
        panel.PrimaryButton.PerformClick()
        Dim sheet As WorkbookForm2 = WorkbookForm2.GetInstance()
        Assert.False(sheet.SheetView.ActiveWorksheet.Cells(0, 4).EntireColumn.Hidden)
        sheet.SheetView(5, 2) = 1234
        sheet.ExportButton.PerformClick()
        Assert.True(File.Exists(ReportBuilder.BasePath & StringTable.GetString(1771174314)))
        Assert.True(panel.ReportButton1.Visible)
    End Sub

    ' The opening worksheet's Format button prints its few columns upright (landscape is for wide sheets).
    <Fact>
    Public Sub OpeningWorksheetPrintsItsFewColumnsUpright()
        Dim panel As MainForm4 = OpenCompany()
        panel.PrimaryButton.PerformClick()
        Dim sheet As WorkbookForm2 = WorkbookForm2.GetInstance()
        closer.AcceptDialogs = True
        sheet.FormatButton.PerformClick()
        Application.DoEvents()
        Assert.Equal(SpreadsheetGear.PageOrientation.Portrait, sheet.SheetView.ActiveWorksheet.PageSetup.Orientation)
    End Sub

    ' The index choice confirmed while the auto-load is pending (4, as the panel's trial-balance button leaves it)
    ' runs the auto-load, which opens the status report (its record file exists), and clears the pending action.
    <Fact>
    Public Sub IndexChoiceWithTheAutoLoadPendingOpensTheStatusReport()
        Dim panel As MainForm4 = OpenCompany()
        ReportBuilder.SkipFlag = 0
        ReportBuilder.AllCompaniesFlag = 0
        ReportBuilder.PendingAction = 0
        File.WriteAllText(ReportBuilder.BasePath & StringTable.GetText(1771059286), String.Empty)
        panel.PrintMenuItem.PerformClick()
        Dim chooser As PageSelectionForm = PageSelectionForm.GetInstance()
        Assert.True(chooser.Visible)
        panel.ReportButton4.PerformClick()
        chooser.BackButton.PerformClick()
        Assert.Equal(0, ReportBuilder.PendingAction)
        Assert.True(ReportForm.GetInstance().Visible)
    End Sub

    ' The period chooser lists the periods newest first, the current one marked, and confirms the chosen one.
    <Fact>
    Public Sub PeriodChooserSetsTheChosenPeriod()
        Dim panel As MainForm4 = OpenCompany()
        ReportBuilder.SkipFlag = 0
        ReportBuilder.AutoContinue = 0
        ReportBuilder.AllCompaniesFlag = 0
        ReportBuilder.PendingAction = 0
        panel.ReportButton2.PerformClick()
        Dim chooser As ChoiceForm = ChoiceForm.GetInstance()
        Assert.True(chooser.Visible)
        Assert.Equal(CompanyData.PeriodLabel(4) & StringTable.GetString(1771121592), chooser.ComboBoxPATIENT_LIST.Items(0))
        Assert.Equal(CompanyData.PeriodLabel(1), chooser.ComboBoxPATIENT_LIST.Items(3))
        chooser.ComboBoxPATIENT_LIST.Text = CompanyData.PeriodLabel(2)
        chooser.ConfirmButton.PerformClick()
        Assert.Equal(2, ReportBuilder.SelectedIndex)
        Assert.False(chooser.Visible)
    End Sub
End Class
