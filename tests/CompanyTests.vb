Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>Jobs J4-J8 and J11: open, define and work on a company (pool).</summary>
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

    Private Shared Sub Raise(ByVal c As Control, ByVal method As String)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Function StartHost() As AppHost
        Dim host As AppHost = AppHost.GetInstance()
        host.Show()
        Application.DoEvents()
        Return host
    End Function

    ' J4: the home tree lists the company found in the data folder; clicking it loads the company and shows the work panel.
    <Fact>
    Public Sub J4_ClickingTheCompanyInTheHomeTreeLoadsItAndShowsTheWorkPanel()
        Dim basePath As String = CompanyData.Create(root)
        ReportBuilder.ReportName = ""
        ReportBuilder.BasePath = ""
        ReportBuilder.ItemCount = 0
        ReportBuilder.CurrentIndex = 0
        StartHost()
        Dim home As MainForm12 = MainForm12.GetInstance()
        Assert.Equal(1, home.PageTree.GetNodeCount2())
        home.PageTree.SetSelectedIndex(0)
        Raise(home.PageTree, "OnClick")
        Assert.Equal(basePath, ReportBuilder.BasePath)
        Assert.Equal(CompanyData.CompanyName, ReportBuilder.ReportName)
        Assert.Equal(3, ReportBuilder.ItemCount)
        Assert.Equal("POOL 2", ReportBuilder.ItemTexts(2))
        Assert.Equal(4, ReportBuilder.CurrentIndex)
        Assert.True(MainForm4.GetInstance().Visible)
        Assert.Equal(FormWindowState.Maximized, MainForm4.GetInstance().WindowState)
    End Sub

    ''' <summary>The company loaded (fixture, as J4 does) and its work panel up.</summary>
    Private Function OpenCompany() As MainForm4
        CompanyData.Create(root)
        Dim panel As MainForm4 = MainForm4.GetInstance()
        panel.Show()
        Application.DoEvents()
        Return panel
    End Function

    ' J6: the work panel shows the open company and its folder; its buttons open the jobs' screens
    ' (SecondaryButton: J7, PrimaryButton: J8).
    <Fact>
    Public Sub J6_WorkPanelShowsTheCompanyAndItsButtonsOpenTheJobs()
        Dim panel As MainForm4 = OpenCompany()
        Raise(panel, "OnActivated")
        Assert.Equal(CompanyData.CompanyName, panel.OptionTwoMenuItem.Text)
        Assert.Equal(StringTable.GetString(1771306583) & ReportBuilder.BasePath, panel.SettingsMenuItem.Text)
        panel.FourthButton.PerformClick()
        Assert.True(MainForm16.GetInstance().Visible)
    End Sub

    ' J5: "User Details" lists the items; an item added in the sheet is saved into the company file by Save.
    <Fact>
    Public Sub J5_UserDetailsSavesAnAddedItemIntoTheCompanyFile()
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

    ' J7: the data-entry worksheet lists the company's items for the current period.
    <Fact>
    Public Sub J7_DataEntryWorksheetListsTheItems()
        Dim panel As MainForm4 = OpenCompany()
        panel.SecondaryButton.PerformClick()
        Dim sheet As WorkbookForm3 = WorkbookForm3.GetInstance()
        Dim texts As String = String.Join("|", Enumerable.Range(0, 20).SelectMany(Function(r) Enumerable.Range(0, 8).Select(Function(c) sheet.WorkbookView.ActiveWorksheet.Cells(r, c).Text)))
        Assert.Contains("POOL 1", texts)
        Assert.Contains("POOL 3", texts)
    End Sub

    ' J8: the new LIFO opening worksheet shows its entry columns (B-E), saves to the company folder and brings up the report buttons.
    <Fact>
    Public Sub J8_OpeningWorksheetSaveWritesTheWorkbookAndShowsTheReportButtons()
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

    ' J11: the period chooser lists the periods newest first, the current one marked, and confirms the chosen one.
    <Fact>
    Public Sub J11_PeriodChooserSetsTheChosenPeriod()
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
