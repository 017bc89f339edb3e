Partial Public NotInheritable Class WorkbookForm

    ''' <summary>
    ''' Called once by the constructor at run time. The "LIFO" sheet of the chosen period
    ''' (SelectedIndex, else the current one): from row 4, per item a row with its number, text,
    ''' balance, index and layer total (base cost), then one row per layer from its start period:
    ''' the period, the layer at base cost, its index and its value.
    ''' </summary>
    Private Sub InitializeView(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item, layer, period, row As Integer
        period = ReportBuilder.SelectedIndex
        If period <= 0 Or period > ReportBuilder.CurrentIndex Then period = ReportBuilder.CurrentIndex
        WorkbookHost.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        WorkbookHost.SetFormattedCell(2, 1, ReportBuilder.InputLines(period))
        row = 3
        For item = 1 To ReportBuilder.ItemCount
            If Len(ReportBuilder.ItemTexts(item)) Then
                ReportBuilder.ActiveIndex = item
                ReportBuilder.LoadRecords()
                row = row + 1
                WorkbookHost(row, 1) = item
                WorkbookHost.SetFormattedCell(row, 2, Trim(ReportBuilder.ItemTexts(item)))
                WorkbookHost(row, 3) = ReportBuilder.Balances(period)
                WorkbookHost(row, 4) = ReportBuilder.RateFactors(period)
                WorkbookHost(row, 5) = ReportBuilder.Denominators(period)
                For layer = ReportBuilder.FirstPeriod(item) To period
                    row = row + 1
                    WorkbookHost.SetFormattedCell(row, 2, ReportBuilder.InputLines(layer))
                    WorkbookHost(row, 3) = ReportBuilder.Activities(layer)
                    WorkbookHost(row, 4) = ReportBuilder.Multipliers2(layer)
                    WorkbookHost(row, 5) = ReportBuilder.PrincipalBalances(layer)
                Next layer
            End If
        Next item
        WorkbookHost.ColumnLimit = 5
        WorkbookHost.RowLimit(row)
    End Sub

End Class
