Imports System.IO
Imports Xunit

''' <summary>The multi-company LIFO report, the final report's multi-pass run, the company status
''' report, the multi-company selection ("Dispatch Selections") and the report preview.</summary>
Public Class MultiCompanyReportTests
    Inherits CompanyFixture

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ReportBuilder.UserRole = 0
        ' The reports leave the report mode on (only labels are written then); the next test starts as a new session.
        ReportBuilder.ReportMode = 0
    End Sub

    ' The work panel's report button lists every company and shows the first one's balance sheet (its stored
    ' balances from row 7); Save writes that sheet, named for the company, as an xlsx file. (Choosing another
    ' company in the list parses its number with ParseNumber, whose digit range is a hidden string.)
    <Fact>
    Public Sub TheBalanceReportShowsTheFirstCompanyAndSavesItsSheet()
        closer.AcceptDialogs = True
        closer.SaveFolder = root
        MainForm4.GetInstance().OpenReports(Nothing, EventArgs.Empty)
        Dim report As MainForm13 = MainForm13.GetInstance()
        Assert.True(report.Visible)
        Assert.Equal({"Company: 1 - POOL 1", "Company: 2 - POOL 2", "Company: 3 - POOL 3"}, report.SheetList.Items.Cast(Of String)().ToArray())
        Assert.Equal("POOL 1", report.ViewHost.GetCellText(3, 2))
        Assert.Equal(CompanyData.Balance(1, 4), report.ViewHost(10, 2))
        report.SaveMenuItem.PerformClick()
        Dim saved As String = Path.Combine(root, "- " & CompanyData.CompanyName & " EXCEL Report Data Save File.xlsx")
        Assert.True(File.Exists(saved), String.Join("|", closer.Texts))
        Assert.Equal("LIFO: 1 - POOL 1", report.ViewHost.ActiveWorksheet.Name)
        Dim sheet As SpreadsheetGear.IWorksheet = SpreadsheetGear.Factory.GetWorkbook(saved).Worksheets(0)
        Assert.Equal("POOL 1", CStr(sheet.Cells(2, 1).Value))
        Assert.Equal(CompanyData.Balance(1, 1), CDbl(sheet.Cells(6, 1).Value))
    End Sub

    ' Choosing another company in the list empties the start-row box, as the other range boxes, and keeps the
    ' chosen company's text in the list.
    <Fact>
    Public Sub ChoosingAnotherCompanyClearsTheRangeBoxesAndKeepsTheListText()
        MainForm4.GetInstance().OpenReports(Nothing, EventArgs.Empty)
        Dim report As MainForm13 = MainForm13.GetInstance()
        report.StartRowBox.Text = "8"
        report.SheetList.SelectedIndex = 1
        Assert.Equal("", report.StartRowBox.Text)
        Assert.Equal("Company: 2 - POOL 2", report.SheetList.Text)
    End Sub

    ' A pool with no name (a freed slot) is not listed, so the batch print of every company's balance sheet
    ' (panel menu Start) prints the listed companies by their own numbers: the third entry is not looked for.
    <Fact>
    Public Sub PrintingEveryBalanceSheetSkipsAnUnlistedPool()
        closer.AcceptDialogs = True
        Dim definition As String = basePath & StringTable.GetString(1771166345)
        File.WriteAllLines(definition, File.ReadAllLines(definition).Select(Function(l) If(l = "2   POOL 2", "2   ", l)))
        CompanyData.Load(basePath)
        MainForm4.GetInstance().StartMenuItem.PerformClick()
        Dim batch As ExportForm3 = ExportForm3.GetInstance()
        For Each option1 As CheckBox In batch.OptionsGroup.Controls.OfType(Of CheckBox)()
            option1.Checked = False
        Next
        batch.FreezePanesCheck.Checked = True
        batch.RunButton.PerformClick()
        Assert.DoesNotContain(closer.Texts, Function(t) t.Contains(New ArgumentOutOfRangeException().Message))
        Assert.Equal(3, ReportBuilder.ActiveIndex)   ' the last sheet printed was company 3's
    End Sub

    ' With no cell changed, the pool grid's Backup and its exit item work; the exit opens the final report with
    ' its chart, whose multi-pass run goes through every pass (calculation, MainForm7, ReportForm) and logs its end.
    <Fact>
    Public Sub TheGridsExitOpensTheFinalReportWithItsChartAndItsRunRunsEveryPass()
        MainForm4.GetInstance().Show()
        MainForm4.GetInstance().EighthButton.PerformClick()
        ChoiceForm.GetInstance().ConfirmButton.PerformClick()
        MainForm14.GetInstance().SaveButton.PerformClick()
        MainForm14.GetInstance().EFD五单列ToolStripMenuItem.PerformClick()
        Dim final As ReportForm3 = ReportForm3.GetInstance()
        Assert.True(final.Visible)
        Dim shapes As Object = final.backupView.ActiveWorksheet.Shapes
        Assert.Single(CType(shapes.GetType().GetField("Items", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(shapes), IEnumerable(Of SpreadsheetGear.Shapes.IShape)))
        final.countTextBox.Text = "2"
        final.ButtonX1.PerformClick()
        Assert.Empty(closer.Texts)
        ' The run's report pass builds ReportForm through BuildReport2, which reads the stored records.
        Assert.Equal(CompanyData.Balance(2, 4), ReportBuilder.BaseAmounts(2))
        Assert.Equal(3, ReportBuilder.RunIndex)
        AppHost.GetInstance().CloseAccessLog()   ' flush the access log to read it
        Assert.Contains(StringTable.GetString(1771124411), File.ReadAllText(ConfigFileLoader.LogFilePath))
    End Sub

    ' The status report opens only when the company's record file exists.
    <Fact>
    Public Sub TheStatusReportOpensOnlyWithTheRecordFile()
        MainForm4.GetInstance().RecordsMenuItem.PerformClick()
        Assert.DoesNotContain(AppHost.GetInstance().MdiChildren, Function(f) TypeOf f Is ReportForm)
        File.WriteAllText(basePath & StringTable.GetText(1771059286), String.Empty)
        MainForm4.GetInstance().RecordsMenuItem.PerformClick()
        Assert.True(ReportForm.GetInstance().Visible)
    End Sub

    ' The companies chosen in step 1 (MainForm) are listed by step 2 (MainForm17), one row each, all in its print area.
    <Fact>
    Public Sub DispatchSelectionsListsTheCompaniesChosenInStepOne()
        MainForm12.GetInstance().ContinueMenuItem.PerformClick()
        Assert.True(MainForm.GetInstance().Visible)
        ReDim ReportBuilder.EntryNames(200)   ' as MainForm's Next does, then one chosen company
        ReportBuilder.EntryNames(0) = basePath
        Dim selections As MainForm17 = MainForm17.GetInstance()
        Assert.Equal(CompanyData.CompanyName, selections.SheetView.GetCellText(2, 1))
        Assert.Equal("STILL_REMAINS", selections.SheetView.GetCellText(2, 7))
        Assert.True(String.IsNullOrEmpty(selections.SheetView.GetCellText(3, 1)))
        Assert.Equal(4, ReportBuilder.PageIndexes(0))
        Assert.Equal("$A$1:$G$2", selections.SheetView.PrintArea())     ' the print covers the header and every company row
    End Sub

    ' The dispatch window's Home (its other branch): role 0 goes to the report preview, any other role to ReportForm2.
    <Fact>
    Public Sub HomeOpensThePreviewForRoleZeroAndTheCompanyReportOtherwise()
        ReportBuilder.EntryNames(0) = basePath
        ReportBuilder.UserRole = 0
        MainForm17.GetInstance().Show()
        MainForm17.GetInstance().HomeButton.PerformClick()
        Assert.True(MainForm11.GetInstance().Visible)
        MainForm11.GetInstance().Close()
        ReportBuilder.UserRole = 1
        MainForm17.GetInstance().Show()
        MainForm17.GetInstance().HomeButton.PerformClick()
        Assert.True(ReportForm2.GetInstance().Visible)
        Assert.DoesNotContain(AppHost.GetInstance().MdiChildren, Function(f) TypeOf f Is MainForm11 AndAlso f.Visible)
    End Sub
End Class
