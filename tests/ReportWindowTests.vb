Imports System.IO
Imports Xunit

Public Class ReportWindowTests

    ''' <summary>Shows the host and the work panel of a fixture company; saves go to the data root (the last save folder).</summary>
    Private Shared Sub OpenCompany(ByVal data As DataFolder)
        AppHost.GetInstance().Show()
        Application.DoEvents()
        Dim folder As String = CompanyData.Create(data.Root)
        MainForm4.GetInstance().Show()
        Application.DoEvents()
        ' The panel's first activation reloads the data file, whose periods the fixture sets after loading.
        CompanyData.Load(folder)
        ReportBuilder.LastSaveDirectory = data.Root & Path.DirectorySeparatorChar
        ReportBuilder.LastPath = data.Root & Path.DirectorySeparatorChar
    End Sub

    ' J12: the report mode window opens from the panel and its Save menu writes the workbook "<customer>.<company>..xlsx".
    ' Its sheet builder (MainForm5_Load) is not in the first commit, so the workbook and MainForm10's report stay empty.
    <Fact>
    Public Sub ReportModeWindowSavesItsWorkbook()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().StartButton.PerformClick()
                Application.DoEvents()
                Dim report As MainForm5 = MainForm5.GetInstance()
                Assert.True(report.Visible)
                report.PrintPreviewToolStripMenuItem.PerformClick()
                Application.DoEvents()
                Assert.True(File.Exists(Path.Combine(data.Root, "." & CompanyData.CompanyName & "..xlsx")))
                Assert.True(report.IsDisposed)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' J13: the new-run report window opens from the panel; closing it restores the panel and writes the settings (INI).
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

    ' J14: the "LIFO" report window opens from the panel's loader button and its Save menu writes "<doc>_<company>….xlsx".
    <Fact>
    Public Sub LifoReportWindowSavesItsWorkbook()
        Using data As New DataFolder(), closer As New DialogCloser() With {.AcceptDialogs = True}
            Try
                OpenCompany(data)
                MainForm4.GetInstance().LoadButton.PerformClick()
                Application.DoEvents()
                Dim report As WorkbookForm = WorkbookForm.GetInstance()
                Assert.True(report.Visible)
                report.SaveMenuItem.PerformClick()
                Application.DoEvents()
                Assert.True(File.Exists(Path.Combine(data.Root, "_" & CompanyData.CompanyName & "00headfont .xlsx")))
                Assert.True(report.IsDisposed)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' J15: the trial-balance window, opened for a period through the chooser, rescales every pool's stored layers
    ' (running totals) to its book balance: totals 550..700 against a balance of 1400 are doubled.
    <Fact>
    Public Sub TrialBalanceRunRescalesTheLayersToTheBookBalance()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                OpenCompany(data)
                ReportBuilder.ActiveIndex = 1
                ReportBuilder.LoadRecords()
                For p As Integer = 1 To 4
                    ReportBuilder.Denominators(p) = CompanyData.Balance(1, p) / 2
                Next
                ReportBuilder.SaveRecords()
                MainForm4.GetInstance().ReportButton4.PerformClick()
                Application.DoEvents()
                ChoiceForm.GetInstance().ConfirmButton.PerformClick()
                Application.DoEvents()
                Assert.True(WorkbookForm4.GetInstance().Visible)
                WorkbookForm4.GetInstance().RunButton.PerformClick()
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
End Class
