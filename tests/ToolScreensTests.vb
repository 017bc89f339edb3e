Imports System.IO
Imports SpreadsheetGear
Imports Xunit

''' <summary>Behind the licence gate: the host, the access log and a temp data folder, as AppHost's start sets them.</summary>
Friend NotInheritable Class ToolScreensHost
    Implements IDisposable
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tools" & Guid.NewGuid().ToString("N")) & "/"
    Public ReadOnly Host As AppHost
    Public ReadOnly Closer As New DialogCloser()
    Private ReadOnly _previousDirectory As String = CurDir()

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ChDir(Folder)
        Host = AppHost.GetInstance()
        Host.Show()
        Application.DoEvents()
        ReportBuilder.BasePath = Folder
    End Sub

    ''' <summary>Writes a one-sheet workbook; cells are {row, column, value} with 1-based numbers.</summary>
    Public Shared Sub WriteBook(ByVal fileName As String, ByVal format As FileFormat, ByVal ParamArray cells As Object()())
        WriteBook(fileName, format, 1, cells)
    End Sub

    ''' <summary>As above, the cells going to the last of sheetCount sheets.</summary>
    Public Shared Sub WriteBook(ByVal fileName As String, ByVal format As FileFormat, ByVal sheetCount As Integer, ByVal cells As Object()())
        Dim book As IWorkbook = Factory.GetWorkbook()
        While book.Worksheets.Count < sheetCount
            book.Worksheets.Add()
        End While
        For Each c In cells
            book.Worksheets(sheetCount - 1).Cells(CInt(c(0)) - 1, CInt(c(1)) - 1).Value = c(2)
        Next
        book.SaveAs(fileName, format)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
        Host.Dispose()
        Closer.Dispose()
        ChDir(_previousDirectory)
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Class MainForm6Tests
    <Fact>
    Public Sub OpeningTheRecordFileFillsTheRateMatrixFromLifoex()
        Using t As New ToolScreensHost()
            ToolScreensHost.WriteBook(t.Folder & "LIFOEX.xls", FileFormat.Excel8, {1, 1, "1771157603"}, {4, 2, 1.0}, {5, 2, 1.5}, {6, 2, 2.5})
            ReportBuilder.Scheme = StringTable.GetString(1771157603)
            ConfigFileLoader.StatusCode = 16
            ReportBuilder.Category = 0
            ReportBuilder.ItemCount = 2
            ReportBuilder.ItemTexts(1) = "A"
            ReportBuilder.ItemTexts(2) = "B"
            ReDim ReportBuilder.RateMatrix(150, 100)
            t.Host.MainForm6MenuItem.PerformClick()
            Assert.Contains(MainForm6.Instance(), t.Host.MdiChildren)
            Assert.Equal({1.5, 1.5, 2.5, 2.5}, {ReportBuilder.RateMatrix(1, 1), ReportBuilder.RateMatrix(2, 1), ReportBuilder.RateMatrix(1, 2), ReportBuilder.RateMatrix(2, 2)})
        End Using
    End Sub
End Class

Public Class MainForm18Tests
    <Fact>
    Public Sub SaveAndCloseWritesTheFlagTablesToTheControlFile()
        Using t As New ToolScreensHost()
            File.WriteAllText(t.Folder & "1771145237", "")
            File.WriteAllText(t.Folder & "1771145275", "")
            ' The company's settings file holds the three flag tables under their heading tokens.
            Dim settings As New List(Of String) From {"'1771146060 1771144363 1771144357"}
            settings.AddRange(Enumerable.Range(1, 12).Select(Function(i) i.ToString("000") & i.ToString().PadLeft(3)))
            settings.Add("'1771146060 1771144363")
            settings.AddRange(Enumerable.Range(1, 11).Select(Function(i) i.ToString("000") & (20 + i).ToString().PadLeft(3)))
            settings.Add("'1771146060 1771146065")
            settings.AddRange(Enumerable.Range(1, 15).Select(Function(i) i.ToString("000") & (40 + i).ToString().PadLeft(3)))
            File.WriteAllLines(t.Folder & "1771165146", settings)
            ReportBuilder.ItemCount = 0
            ReportBuilder.BuildReport()
            ReportBuilder.iExitThisPrgmV = 99
            t.Host.MainForm18MenuItem.PerformClick()
            Dim form As MainForm18 = MainForm18.getDefInstance()
            Assert.Equal(3, form.WSGearShtW.PageNumber)
            form.WSGearShtW.ActiveSheetIndex = 1
            Assert.Equal(5.0, form.WSGearShtW(6, 2))
            form.WSGearShtW.ActiveSheetIndex = 3
            Assert.Equal(43.0, form.WSGearShtW(4, 2))
            ConfigFileLoader.ErrorFlag = 0
            form.cmdOwnH.PerformClick()
            Assert.Equal(0, ConfigFileLoader.ErrorFlag) : Assert.True(form.IsDisposed)
            Dim lines As String() = File.ReadAllLines(t.Folder & "FRMTPXL.CTL")
            Assert.Contains("5  25", lines)
        End Using
    End Sub
End Class

Public Class MainForm9Tests
    ' The dialogs are accepted and offer the period's file names (month from ConfigValues(5), year from the period
    ' lines): the daybook of March 2023 and the breach order of March 2022.
    Private Shared Sub ChooseMarch2023(ByVal t As ToolScreensHost)
        t.Closer.AcceptDialogs = True
        ReportBuilder.ConfigValues(5) = "MARCH"
        ReportBuilder.CurrentIndex = 2
        ReportBuilder.InputLines(2) = "03/2023"
        ReportBuilder.InputLines(1) = "02/2022"
    End Sub

    <Fact>
    Public Sub RunMergesDaybookAndBreachOrderIntoTheExceptionsReport()
        Using t As New ToolScreensHost()
            ChooseMarch2023(t)
            Dim daybook As New List(Of Object()) From {New Object() {1, 1, "DAYBOOK"}, New Object() {7, 3, "Purchase"}, New Object() {7, 5, "Gross Paid"}, New Object() {8, 1, "Account No :7 ACME"}}
            Dim breach As New List(Of Object()) From {New Object() {1, 1, "BREACH"}, New Object() {7, 3, "Purchase"}, New Object() {7, 5, "Gross Paid"}, New Object() {8, 1, "Account No :7 ACME"}}
            For i As Integer = 0 To 3
                daybook.AddRange({New Object() {9 + i, 1, "INV"}, New Object() {9 + i, 2, "8012" & i}, New Object() {9 + i, 5, 100.0 + i}})
                breach.AddRange({New Object() {9 + i, 1, "INV"}, New Object() {9 + i, 2, "8012" & i}, New Object() {9 + i, 5, 100.0 + 2 * i}})
            Next
            daybook.Add(New Object() {13, 1, "Delivery Address : "})
            breach.Add(New Object() {13, 1, "Delivery Address : "})
            ToolScreensHost.WriteBook(t.Folder & "1771114547" & "3" & "2023" & "1771114496", FileFormat.Excel8, 2, daybook.ToArray())
            ToolScreensHost.WriteBook(t.Folder & "1771114547" & "3" & "2022" & "1771114496", FileFormat.Excel8, 2, breach.ToArray())
            t.Host.MainForm9MenuItem.PerformClick()
            Dim form As MainForm9 = MainForm9.GetInstance()
            form.RunButton.PerformClick()
            Assert.Equal("LIFO PROCEDURES", form.MainView.GetCellValueText(1, 3))
            Assert.EndsWith("1771114547320231771114496", form.MainView.GetCellValueText(2, 1))
            ' The first order of the daybook heads the merged rows, with the breach order's gross beside the daybook's.
            Assert.Equal({"80120", "INV"}, {form.MainView.GetCellValueText(7, 1), form.MainView.GetCellValueText(7, 2)})
            Assert.Equal({102.0, 101.0}, {form.MainView(8, 9), form.MainView(8, 8)})
        End Using
    End Sub

    <Fact>
    Public Sub RunShowsAGrossAmountThatIsNotANumber()
        Using t As New ToolScreensHost()
            ChooseMarch2023(t)
            For Each year As String In {"2023", "2022"}
                ToolScreensHost.WriteBook(t.Folder & "1771114547" & "3" & year & "1771114496", FileFormat.Excel8, 2, {New Object() {1, 1, "DAYBOOK"}, New Object() {7, 3, "Purchase"}, New Object() {7, 5, "Gross Paid"}, New Object() {8, 1, "Account No :7 ACME"}, New Object() {9, 1, "INV"}, New Object() {9, 2, "80120"}, New Object() {9, 5, "n/a"}, New Object() {10, 1, "Delivery Address : "}})
            Next
            t.Host.MainForm9MenuItem.PerformClick()
            MainForm9.GetInstance().RunButton.PerformClick()
            ' The run goes on, but the failed conversion is shown (its message is hidden string 1771278593).
            Assert.Contains(t.Closer.Texts, Function(text) text.Contains("1771278593"))
        End Using
    End Sub
End Class

Public Class WorkbookViewerFormTests
    <Fact>
    Public Sub ExtractSelectRunAndSaveMoveTheRightDataIntoTheLeftSheetAndWriteDbXlsx()
        Using t As New ToolScreensHost()
            ' Left: three data rows, then a three-row block ending at the last "#" mark. Right: five
            ' heading rows, two data rows, then three closing rows ending at the mark.
            ToolScreensHost.WriteBook(t.Folder & "01 CORRENTE", FileFormat.OpenXMLWorkbook, {1, 1, "L0"}, {2, 1, "L1"}, {3, 1, "L2"}, {4, 1, "F1"}, {5, 1, "F2"}, {6, 1, "END#"})
            ToolScreensHost.WriteBook(t.Folder & "02 DESTINAZIONE", FileFormat.OpenXMLWorkbook, {1, 1, "H0"}, {2, 1, "H1"}, {3, 1, "H2"}, {4, 1, "H3"}, {5, 1, "H4"}, {6, 1, "R5"}, {7, 1, "R6"}, {8, 1, "C7"}, {9, 1, "C8"}, {10, 1, "END#"})
            t.Host.WorkbookViewerMenuItem.PerformClick()
            Dim form As WorkbookViewerForm = t.Host.MdiChildren.OfType(Of WorkbookViewerForm)().Single()
            form.LeftOpenButton.PerformClick()
            form.ExtractButton.PerformClick()
            form.RightOpenButton.PerformClick()
            form.SelectRangeButton.PerformClick()
            form.RunButton.PerformClick()
            form.SaveButton.PerformClick()
            Assert.Empty(t.Closer.Texts)
            Dim db As IWorkbook = Factory.GetWorkbook(t.Folder & "DB.xlsx")
            Dim sheet As IWorksheet = db.Worksheets("PROVA")
            Assert.Equal(1, db.Worksheets.Count)
            Assert.Equal({"L0", "L1", "L2", "R5", "R6", ""}, Enumerable.Range(0, 6).Select(Function(r) sheet.Cells(r, 0).Text))
        End Using
    End Sub
End Class

Public Class ExportForm2Tests
    <Fact>
    Public Sub OpenWorkbookLoadsTheChosenFileIntoTheSpreadsheet()
        Using t As New ToolScreensHost()
            t.Closer.AcceptDialogs = True
            ToolScreensHost.WriteBook(t.Folder & "report.xlsx", FileFormat.OpenXMLWorkbook, 2, {New Object() {1, 1, "TOTAL"}, New Object() {2, 2, 42.0}})
            ReportBuilder.CurrFile = "report.xlsx"
            t.Host.ExportForm2MenuItem.PerformClick()
            Dim form As ExportForm2 = ExportForm2.GetInstance()
            Assert.Contains(form, t.Host.MdiChildren)
            ' As the batch run calls it: the dialog offers CurrFile in BasePath.
            form.OpenWorkbook(Nothing, EventArgs.Empty)
            Assert.Equal(2, form.Spreadsheet.ActiveWorkbook.Worksheets.Count)
            Assert.Equal(42.0, form.Spreadsheet.ActiveWorkbook.Worksheets(1).Cells(1, 1).Value)
        End Using
    End Sub
End Class

Public Class MainForm7Tests
    <Fact>
    Public Sub OpeningBuildsThePurchasesReportFromThePendingFile()
        Using t As New ToolScreensHost()
            ToolScreensHost.WriteBook(t.Folder & "purchases.xls", FileFormat.Excel8, 2, {New Object() {1, 1, "PURCHASES"}, New Object() {8, 1, "EPC WORKSHEET 3"}, New Object() {9, 1, "Widgets"}, New Object() {9, 2, "W100"}, New Object() {9, 3, 12.5}, New Object() {10, 1, "MEASUREMENTS"}, New Object() {11, 1, "Material written up - Charge to job : J100"}})
            ReportBuilder.ResponseCode = 4
            ReportBuilder.PendingFileName = t.Folder & "purchases.xls"
            ReportBuilder.ReportName = "ACME"
            t.Host.MainForm7MenuItem.PerformClick()
            Dim view = MainForm7.GetInstance().SheetView
            Assert.Equal("Support_Formulas", view.ActiveWorksheet.Name)
            ' Row 8: item name, value and label of the first priced line (text cells carry the view's text prefix).
            Assert.EndsWith("W100", view.GetCellText(8, 1))
            Assert.EndsWith("Widgets", view.GetCellText(8, 4))
            Assert.Equal(12.5, CDbl(view.ActiveWorksheet.Cells(7, 2).Value))
            Assert.Equal("J100", ReportBuilder.ConfigValues(9))   ' the charge: the text after its marker
        End Using
    End Sub

    <Fact>
    Public Sub OpeningCarriesTheWorksheetNumberAndTheUnitAmountIntoTheReport()
        Using t As New ToolScreensHost()
            ToolScreensHost.WriteBook(t.Folder & "purchases.xls", FileFormat.Excel8, 2, {New Object() {1, 1, "PURCHASES"}, New Object() {8, 1, "EPC WORKSHEET 3"}, New Object() {9, 1, "Widgets"}, New Object() {9, 2, "W100"}, New Object() {9, 3, 12.5}, New Object() {10, 1, "EPC AMOUNT OF EACH UNIT"}, New Object() {10, 3, 4.0}, New Object() {11, 1, "MEASUREMENTS"}})
            ReportBuilder.ResponseCode = 4
            ReportBuilder.PendingFileName = t.Folder & "purchases.xls"
            ReportBuilder.ReportName = "ACME"
            t.Host.MainForm7MenuItem.PerformClick()
            Dim view = MainForm7.GetInstance().SheetView
            ' The item row carries the number of the worksheet header above it; the unit row follows it.
            Assert.Equal(3.0, CDbl(view.ActiveWorksheet.Cells(7, 1).Value))
            Assert.EndsWith("EPC FOR ITM#3", view.GetCellText(9, 4))
        End Using
    End Sub
End Class
