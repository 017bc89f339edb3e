Imports System.IO
Imports SpreadsheetGear
Imports Xunit

Public Class ReportWindowTests

    ''' <summary>Shows the host and the work panel of a fixture company; saves go to the data root (the last save folder).</summary>
    Private Shared Sub OpenCompany(ByVal data As DataFolder)
        CompanyData.Open(data.Root)
        ReportBuilder.LastSaveDirectory = data.Root & Path.DirectorySeparatorChar
        ReportBuilder.LastPath = data.Root & Path.DirectorySeparatorChar
    End Sub

    ' The report mode window opens from the panel with the items' figures of the current period on sheet 2;
    ' MainForm10's Build (its PDF menu) picks the total balance from there, and the Save menu writes the workbook
    ' "<customer>.<company>..xlsx" holding them.
    <Fact>
    Public Sub ReportModeWindowShowsTheItemsAndSavesThem()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().StartButton.PerformClick()
                Application.DoEvents()
                Dim report As MainForm5 = MainForm5.GetInstance()
                Assert.True(report.Visible)
                report.WorkbookHost.ActiveSheetIndex = 2
                Assert.Equal("POOL 2", report.WorkbookHost.GetCellValueText(9, 2))
                Assert.Equal(CompanyData.Balance(2, 4), report.WorkbookHost(9, 3))
                report.PrintPreviewPDFToolStripMenuItem.PerformClick()
                Application.DoEvents()
                MainForm10.GetInstance().BuildButton.PerformClick()
                Application.DoEvents()
                Assert.Equal(CompanyData.Balance(1, 4) + CompanyData.Balance(2, 4) + CompanyData.Balance(3, 4), ReportBuilder.Figure7)
                Assert.Equal(CompanyData.Balance(1, 3) + CompanyData.Balance(2, 3) + CompanyData.Balance(3, 3), ReportBuilder.Figure8)
                report.PrintPreviewToolStripMenuItem.PerformClick()
                Application.DoEvents()
                Dim saved As IWorksheet = Factory.GetWorkbook(Path.Combine(data.Root, "." & CompanyData.CompanyName & "..xlsx")).Worksheets(1)
                Assert.Equal("POOL 2", saved.Cells(8, 1).Text)
                Assert.Equal(CompanyData.Balance(2, 4), CDbl(saved.Cells(8, 2).Value))
                Assert.True(report.IsDisposed)
            Finally
                ReportBuilder.ReportMode = 0
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' Build finds the layer-total column by its two headings wherever they sit in the heading texts (here the
    ' unit heading is bracketed) and reads the total row of the current period's sheet (2) and the one before (3).
    <Fact>
    Public Sub ReportModeBuildReadsTheLayerTotalsUnderABracketedUnitHeading()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().StartButton.PerformClick()
                Application.DoEvents()
                Dim report As MainForm5 = MainForm5.GetInstance()
                ' The user brackets the unit heading of the layer-total column (5) and types each sheet's total.
                For sheet As Integer = 2 To 3
                    report.WorkbookHost.ActiveSheetIndex = sheet
                    report.WorkbookHost.SetFormattedCell(7, 5, "(" & StringTable.drh(1771068296) & ")")
                    report.WorkbookHost(ReportBuilder.ItemCount + 8, 5) = 500 * sheet
                Next
                report.PrintPreviewPDFToolStripMenuItem.PerformClick()
                Application.DoEvents()
                MainForm10.GetInstance().BuildButton.PerformClick()
                Application.DoEvents()
                Assert.Equal(1000.0, ReportBuilder.Figure10)
                Assert.Equal(1500.0, ReportBuilder.Figure11)
            Finally
                ReportBuilder.ReportMode = 0
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' The new-run report window opens from the panel; closing it restores the panel and writes the settings (INI).
    <Fact>
    Public Sub NewRunReportWindowWritesTheSettingsOnClose()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                OpenCompany(data)
                MainForm4.GetInstance().ReportButton3.PerformClick()
                Application.DoEvents()
                Dim report As MainForm15 = MainForm15.GetInstance()
                Assert.True(report.Visible)
                report.CloseButton.PerformClick()
                Application.DoEvents()
                Assert.True(report.IsDisposed)
                Assert.True(File.Exists(ReportBuilder.BasePath & "applist.INI"))
                Assert.Equal(FormWindowState.Maximized, MainForm4.GetInstance().WindowState)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' The Edit menu header of the new-run report window only opens its menu: no print dialog or message comes up
    ' (a print dialog would be accepted and recorded).
    <Fact>
    Public Sub NewRunReportWindowsEditMenuHeaderDoesNotPrint()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().ReportButton3.PerformClick()
                Application.DoEvents()
                MainForm15.GetInstance().EditMenu.PerformClick()
                Application.DoEvents()
                Assert.Empty(closer.Texts)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' The "LIFO" report window opens from the panel's loader button with each item's balance of the current
    ' period, and its Save menu writes "<doc>_<company>….xlsx" holding them.
    <Fact>
    Public Sub LifoReportWindowShowsTheItemsAndSavesThem()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().LoadButton.PerformClick()
                Application.DoEvents()
                Dim report As WorkbookForm = WorkbookForm.GetInstance()
                Assert.True(report.Visible)
                Dim row As Integer = Enumerable.Range(4, 30).First(Function(r) report.WorkbookHost.GetCellValueText(r, 2) = "POOL 2")
                Assert.Equal(CompanyData.Balance(2, 4), report.WorkbookHost(row, 3))
                report.SaveMenuItem.PerformClick()
                Application.DoEvents()
                Dim saved As IWorksheet = Factory.GetWorkbook(Path.Combine(data.Root, "_" & CompanyData.CompanyName & "00headfont .xlsx")).Worksheets(0)
                Assert.Equal("POOL 2", saved.Cells(row - 1, 1).Text)
                Assert.Equal(CompanyData.Balance(2, 4), CDbl(saved.Cells(row - 1, 2).Value))
                Assert.True(report.IsDisposed)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ''' <summary>Stores pool 1's layer totals as half its balance in periods 1 to 3 and currentTotal in period 4, under
    ''' ItemGroups 0 as on the running program (the period section is not read), then opens the trial balance for the
    ''' current period through the panel and the chooser.</summary>
    Private Shared Sub OpenTrialBalance(ByVal data As DataFolder, ByVal currentTotal As Double)
        OpenCompany(data)
        ReportBuilder.ActiveIndex = 1
        ReportBuilder.LoadRecords()
        For p As Integer = 1 To 3
            ReportBuilder.Denominators(p) = CompanyData.Balance(1, p) / 2
        Next
        ReportBuilder.Denominators(4) = currentTotal
        ReportBuilder.ItemGroups(1) = 0
        ReportBuilder.SaveRecords()
        ReportBuilder.ItemGroups(1) = 0
        MainForm4.GetInstance().ReportButton4.PerformClick()
        Application.DoEvents()
        ChoiceForm.GetInstance().ConfirmButton.PerformClick()
        Application.DoEvents()
    End Sub

    ' The trial-balance window, opened for a period through the chooser, shows each pool's book balance and
    ' stored layer total (a start period of 0 is taken as 1), and its print covers the sheet; its RunButton rescales every pool's stored layers (running totals) to the book balance
    ' (totals 550..700 against a balance of 1400 are doubled). Its Save menu stops at the dialog's filter, a hidden string.
    <Fact>
    Public Sub TrialBalanceShowsAndRescalesTheLayers()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                OpenTrialBalance(data, CompanyData.Balance(1, 4) / 2)
                Dim report As WorkbookForm4 = WorkbookForm4.GetInstance()
                Assert.True(report.Visible)
                Assert.Equal("POOL 1", report.WorkbookPanel.GetCellValueText(5, 2))
                Assert.Equal(CompanyData.Balance(1, 4), report.WorkbookPanel(5, 3))
                Assert.Equal(CompanyData.Balance(1, 4) / 2, report.WorkbookPanel(5, 4))
                closer.AcceptDialogs = True
                report.ReloadButton.PerformClick()
                Application.DoEvents()
                Assert.Equal("$A$1:$H$7", report.WorkbookPanel.PrintArea())
                closer.AcceptDialogs = True
                report.ReloadButton.PerformClick()
                Application.DoEvents()
                Assert.Equal("$A$1:$H$7", report.WorkbookPanel.PrintArea())
                report.RunButton.PerformClick()
                Application.DoEvents()
                ReportBuilder.ActiveIndex = 1
                ReportBuilder.LoadRecords()
                For p As Integer = 1 To 4
                    Assert.Equal(CompanyData.Balance(1, p), ReportBuilder.Denominators(p))
                Next
                Assert.Equal(CompanyData.Balance(1, 1), ReportBuilder.Activities(1))
                Assert.Equal(CompanyData.Balance(1, 3) - CompanyData.Balance(1, 2), ReportBuilder.Activities(3))
                Assert.Equal(1.0!, ReportBuilder.FallbackPrices(2))
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' RunButton leaves the layers of a pool whose stored total of the current period is zero as they are.
    <Fact>
    Public Sub TrialBalanceRunKeepsThePoolWithoutACurrentTotal()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                OpenTrialBalance(data, 0)
                WorkbookForm4.GetInstance().RunButton.PerformClick()
                Application.DoEvents()
                ReportBuilder.ActiveIndex = 1
                ReportBuilder.LoadRecords()
                For p As Integer = 1 To 3
                    Assert.Equal(CompanyData.Balance(1, p) / 2, ReportBuilder.Denominators(p))
                Next
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub
End Class
