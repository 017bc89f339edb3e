Partial Public NotInheritable Class MainForm13

    ' State of the company report kept by this form: the rebuild flags (rebuildFlags(0) asks UpdateZoom
    ' to rebuild, 1 to 4 belong to the four range boxes), the load/reload guards, the preset company
    ' and the names used for titles and file names.
    Private rebuildFlags(4) As Integer
    Private exportingSheets As Integer
    Private reloadRequested As Integer
    Private companyFilterOffset As Integer
    Private presetCompany As Integer
    Private reportTitlePrefix As String = String.Empty
    Private chargeFileName As String = String.Empty

    ' The folder of the last save starts empty, so the first save starts in BasePath.
    Private lastExcelFolder As String = String.Empty

    ' Printing to a file goes through the PDF printer named in the settings.
    Private ReadOnly Property pdfPrinterName() As String
        Get
            Return ReportBuilder.PrinterName
        End Get
    End Property

    Private ReadOnly Property ErrorText() As String
        Get
            Return Err.Description
        End Get
    End Property

    ' Rebuilds the balance sheet of company ActiveIndex from its stored records (LoadRecords): the
    ' file, period and company titles in rows 1 to 3 (as MainForm14's company sheets), then from row 7
    ' one row per period from the company's first period to CurrentIndex with its date, balance,
    ' index and quantity.
    Public Sub Bal()
        Dim L As Integer
        Dim R As Integer = 7

        On Error GoTo ErrorCatch

        LoadRecords()
        ViewHost.ActiveWorksheet.Cells.Clear()
        ViewHost.SetFormattedCell(1, 1, ReportName)
        ViewHost.SetFormattedCell(2, 1, StringTable.GetString(1771297890) & InputLines(FirstPeriod(ActiveIndex)) & StringTable.GetString(1771297862) & InputLines(CurrentIndex) & StringTable.GetString(1771298208))
        ViewHost.SetFormattedCell(3, 1, StringTable.GetString(1771079160) & LTrim(Str(ActiveIndex)))
        ViewHost.SetFormattedCell(3, 2, Trim(ItemTexts(ActiveIndex)))
        For L = FirstPeriod(ActiveIndex) To CurrentIndex
            ViewHost.SetFormattedCell(R, 1, InputLines(L))
            ViewHost(R, 2) = Balances(L)
            ViewHost(R, 3) = RateFactors(L)
            ViewHost(R, 4) = Denominators(L)
            R = R + 1
        Next L
        Exit Sub

ErrorCatch:
        ErrorFlag = 1

    End Sub

    ' The batch save (ExportForm3) refreshes the sheet before each company's save.
    Public Sub RefreshSheet()
        Bal()
    End Sub

End Class
