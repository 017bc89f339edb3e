Partial Public NotInheritable Class WorkbookForm4

    ''' <summary>
    ''' Called once by the constructor at run time. The trial balance of the chosen period
    ''' (SelectedIndex, else the current one): the heading row 4 carries the marker ReloadButton
    ''' looks for in column 1 and the period of each layer column; row 4 + n holds item n with
    ''' its number, text, book balance, stored layer total and its layers by period, the figures
    ''' RunButton rescales.
    ''' </summary>
    Private Sub LoadForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item, layer, period As Integer
        period = ReportBuilder.SelectedIndex
        If period <= 0 Or period > ReportBuilder.CurrentIndex Then period = ReportBuilder.CurrentIndex
        WorkbookPanel.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        WorkbookPanel.SetFormattedCell(2, 1, ReportBuilder.InputLines(period))
        WorkbookPanel.SetFormattedCell(4, 1, StringTable.GetText(1771297286))
        For layer = 1 To period
            WorkbookPanel.SetFormattedCell(4, layer + 4, ReportBuilder.InputLines(layer))
        Next layer
        For item = 1 To ReportBuilder.ItemCount
            If Len(ReportBuilder.ItemTexts(item)) Then
                ReportBuilder.ActiveIndex = item
                ReportBuilder.LoadRecords()
                WorkbookPanel(item + 4, 1) = item
                WorkbookPanel.SetFormattedCell(item + 4, 2, Trim(ReportBuilder.ItemTexts(item)))
                WorkbookPanel(item + 4, 3) = ReportBuilder.Balances(period)
                WorkbookPanel(item + 4, 4) = ReportBuilder.Denominators(period)
                For layer = ReportBuilder.FirstPeriod(item) To period
                    WorkbookPanel(item + 4, layer + 4) = ReportBuilder.Activities(layer)
                Next layer
            End If
        Next item
        WorkbookPanel.ColumnLimit = period + 4
        WorkbookPanel.RowLimit(ReportBuilder.ItemCount + 4)
    End Sub

End Class
