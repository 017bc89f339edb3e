Imports System.IO
Imports Xunit

Public Class CalculationTests

    Private Shared Function Token(ByVal id As Integer) As String
        Return StringTable.GetString(id)
    End Function

    ' The run lists the price-index publications found beside the company in the calculator's master sheet.
    <Fact>
    Public Sub RunButtonListsThePriceIndexFilesInTheCalculator()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                ' BasePath is the company folder joined with the separator token, as the home tree's Start builds it.
                Dim basePath As String = CompanyData.Open(data.Root)
                File.WriteAllText(basePath & "LIFO" & Token(1771142001), "")
                File.WriteAllText(basePath & "LIFO 2023" & Token(1771158524) & Token(1771142001), "")
                File.WriteAllLines(basePath & "LIFO .qxt", {"JAN".PadRight(9) & "2023 " & "100.5".PadRight(12) & "1.0500"})
                MainForm4.GetInstance().ReportButton1.PerformClick()
                Application.DoEvents()
                Dim sheet As PrintableWorkbookView = Calculator.GetInstance().MasterSheet()
                Assert.True(Calculator.GetInstance().Visible)
                Assert.Equal(basePath, ReportBuilder.PathTable(0, 0))
                Assert.Equal(basePath, sheet.GetCell(2, 1))
                Assert.Equal("LIFO 2023" & Token(1771158524) & Token(1771142001), sheet.GetCell(3, 1))
                Assert.Equal("LIFO .qxt", sheet.GetCell(4, 1))
                Assert.Equal("JAN      2023", sheet.GetCell(6, 1))
                Assert.Equal("1.0500", sheet.GetCell(6, 2))
                Assert.Empty(closer.Texts)
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' The run's rules: an item with no balance from its start to the current period is reported and, No being the default
    ' answer, the run stops; a company not in LIFO mode (Mode <> 1) gets an information box and no run.
    <Fact>
    Public Sub RunStopsForAnAllZeroItemAndOutsideLifoMode()
        Using data As New DataFolder(), closer As New DialogCloser() With {.PressDefault = True}
            Try
                CompanyData.Open(data.Root)
                ReportBuilder.ActiveIndex = 2
                ReportBuilder.LoadRecords()
                For p As Integer = 1 To ReportBuilder.CurrentIndex
                    ReportBuilder.Balances(p) = 0
                Next
                ReportBuilder.SaveRecords()
                MainForm4.GetInstance().ReportButton1.PerformClick()
                Application.DoEvents()
                Assert.Single(closer.Texts)
                Assert.Contains(Token(1771158106) & "2" & Token(1771158102) & "POOL 2", closer.Texts(0))
                Assert.Empty(AppHost.GetInstance().MdiChildren.OfType(Of Calculator)())

                closer.Texts.Clear()
                ReportBuilder.Balances(1) = 5
                ReportBuilder.SaveRecords()
                ReportBuilder.Mode = 0
                MainForm4.GetInstance().ReportButton1.PerformClick()
                Application.DoEvents()
                Assert.Single(closer.Texts)
                Assert.Contains(Token(1771299514), closer.Texts(0))
                Assert.Empty(AppHost.GetInstance().MdiChildren.OfType(Of Calculator)())
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub

    ' The pool grid, opened for the chosen period through the period chooser, has a sheet per pool (and a summary)
    ' with the company, the pool and its balances by period. The run stops after the first pool's rows (ErrorFlag):
    ' its column hiding splits a cell address at the hidden separator 1771146887, which digit tokens never meet.
    <Fact>
    Public Sub PoolGridShowsEachPoolsBalancesForTheChosenPeriod()
        Using data As New DataFolder(), closer As New DialogCloser()
            Try
                CompanyData.Open(data.Root)
                MainForm4.GetInstance().EighthButton.PerformClick()
                Application.DoEvents()
                ChoiceForm.GetInstance().ConfirmButton.PerformClick()
                Application.DoEvents()
                Dim grid As MainForm14 = MainForm14.GetInstance()
                Assert.True(grid.Visible)
                Assert.Equal(4, grid.ReportView.SheetCount)
                Dim sheet As SpreadsheetGear.IWorksheet = grid.ReportView.ActiveWorkbook.Worksheets(0)
                Assert.Equal("1", sheet.Name)
                Assert.Equal(CompanyData.CompanyName, sheet.Cells(0, 0).Value)
                Assert.Equal("POOL 1", sheet.Cells(2, 1).Value)
                For p As Integer = 1 To 4
                    Assert.Equal(CompanyData.PeriodLabel(p), sheet.Cells(5 + p, 0).Value)
                    Assert.Contains(CStr(CompanyData.Balance(1, p)), CStr(sheet.Cells(5 + p, 1).Value))
                Next
            Finally
                AppHost.GetInstance().Close()
            End Try
        End Using
    End Sub
End Class
