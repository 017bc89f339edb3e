Partial Public NotInheritable Class MainForm5

    ''' <summary>
    ''' Called once by the constructor at run time. Sheet 1 holds the items' balances, one row per
    ''' period from row 8 and one column per item from column 3; sheet 2 the figures of the current
    ''' period and sheet 3 those of the period before, the two sheets MainForm10's builder reads:
    ''' headings in rows 5-7, row 7 + n for item n (number, text, balance in column 3) and the total
    ''' row ItemCount + 8 marked in column 2.
    ''' </summary>
    Private Sub MainForm5_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item, period As Integer
        WorkbookHost.ActiveSheetIndex = 1
        WorkbookHost.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        For period = 1 To ReportBuilder.CurrentIndex
            WorkbookHost.SetFormattedCell(period + 7, 2, ReportBuilder.InputLines(period))
        Next period
        For item = 1 To ReportBuilder.ItemCount
            If Len(ReportBuilder.ItemTexts(item)) Then
                ReportBuilder.ActiveIndex = item
                ReportBuilder.LoadRecords()
                WorkbookHost.SetFormattedCell(7, item + 2, Trim(ReportBuilder.ItemTexts(item)))
                For period = 1 To ReportBuilder.CurrentIndex
                    WorkbookHost(period + 7, item + 2) = ReportBuilder.Balances(period)
                Next period
            End If
        Next item
        WritePeriodSheet(2, ReportBuilder.CurrentIndex)
        WritePeriodSheet(3, ReportBuilder.CurrentIndex - 1)
        WorkbookHost.ActiveSheetIndex = 1
        WorkbookHost.ColumnLimit = ReportBuilder.ItemCount + 2
        WorkbookHost.RowLimit(ReportBuilder.CurrentIndex + 7)
    End Sub

    ''' <summary>
    ''' One period's sheet: balance, index, layer total (running base cost) and the period's layer
    ''' per item, under the headings MainForm10 matches; the total row's index is the balance total
    ''' over the total of the balances each deflated by its index.
    ''' </summary>
    Private Sub WritePeriodSheet(ByVal sheet As Integer, ByVal period As Integer)
        Dim item, row As Integer
        Dim balanceTotal, baseTotal, layerTotal, activityTotal As Double
        WorkbookHost.ActiveSheetIndex = sheet
        WorkbookHost.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        WorkbookHost.SetFormattedCell(3, 1, ReportBuilder.InputLines(period))
        WorkbookHost.SetFormattedCell(6, 3, StringTable.drh(1771293704))
        WorkbookHost.SetFormattedCell(7, 3, StringTable.drh(1771144067))
        WorkbookHost.SetFormattedCell(6, 4, StringTable.drh(1771303422))
        WorkbookHost.SetFormattedCell(6, 5, StringTable.drh(1771146851))
        WorkbookHost.SetFormattedCell(7, 5, StringTable.drh(1771068296))
        WorkbookHost.SetFormattedCell(6, 6, StringTable.drh(1771303386))
        For item = 1 To ReportBuilder.ItemCount
            row = item + 7
            If Len(ReportBuilder.ItemTexts(item)) Then
                ReportBuilder.ActiveIndex = item
                ReportBuilder.LoadRecords()
                WorkbookHost(row, 1) = item
                WorkbookHost.SetFormattedCell(row, 2, Trim(ReportBuilder.ItemTexts(item)))
                WorkbookHost(row, 3) = ReportBuilder.Balances(period)
                WorkbookHost(row, 4) = ReportBuilder.RateFactors(period)
                WorkbookHost(row, 5) = ReportBuilder.Denominators(period)
                WorkbookHost(row, 6) = ReportBuilder.Activities(period)
                balanceTotal = balanceTotal + ReportBuilder.Balances(period)
                If ReportBuilder.RateFactors(period) <> 0 Then baseTotal = baseTotal + ReportBuilder.Balances(period) / ReportBuilder.RateFactors(period)
                layerTotal = layerTotal + ReportBuilder.Denominators(period)
                activityTotal = activityTotal + ReportBuilder.Activities(period)
            End If
        Next item
        row = ReportBuilder.ItemCount + 8
        WorkbookHost.SetFormattedCell(row, 2, StringTable.drh(1771303395))
        WorkbookHost(row, 3) = balanceTotal
        If baseTotal <> 0 Then WorkbookHost(row, 4) = balanceTotal / baseTotal
        WorkbookHost(row, 5) = layerTotal
        WorkbookHost(row, 6) = activityTotal
    End Sub

End Class
