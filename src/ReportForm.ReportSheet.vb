' Fills a report worksheet shown in WorkbookView and reorders groups of its rows. WriteReportSheet
' finds the end of the data area and trims the sheet. It then writes header rows 4–7 from
' StringTable text and the ReportBuilder period labels and scale, and adds optional calculated
' columns and footer lines below the last used row before setting the zoom. SortRows works on one
' group given by parallel first/last row arrays: it fills down blank cells, writes a rebuilt title
' to column 7, and sorts the group. Results go back to callers through ByRef parameters.
Imports SpreadsheetGear

Partial Public NotInheritable Class ReportForm
    Inherits System.Windows.Forms.Form

    Private WithEvents menuStrip As MenuStrip
    Public WithEvents fileMenu As ToolStripMenuItem
    Public WithEvents openMenuItem As ToolStripMenuItem
    Public WithEvents saveMenuItem As ToolStripMenuItem
    Public WithEvents fourthMenuItem As ToolStripMenuItem
    Public WithEvents exitMenuItem As ToolStripMenuItem
    Public WithEvents editMenu As ToolStripMenuItem
    Public WithEvents cutMenuItem As ToolStripMenuItem
    Public WithEvents copyMenuItem As ToolStripMenuItem
    Public WithEvents ninthMenuItem As ToolStripMenuItem
    Public WithEvents tenthMenuItem As ToolStripMenuItem
    Public WithEvents eleventhMenuItem As ToolStripMenuItem

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This guard makes a repeated Dispose call return at once, so the base Dispose runs only
        ' once.
        If _disposed Then
            Return
        End If

        ' Owned components are released only on an explicit dispose, not during finalization; the
        ' flag and the base call run in both cases.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If

        End If
        _disposed = True
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Only Cols(1) through Cols(4) are read and element 0 is ignored, so the array needs at least
    ''' five elements.
    ''' </summary>
    Public Sub ApplyColumnWidths(ByVal Cols() As Integer)
        WorkbookView.SetCheckColumn(Cols(1))
        WorkbookView.SetCommandColumn(Cols(2))
        WorkbookView.SetTypeColumn(Cols(3))
        WorkbookView.SetDescriptionColumn(Cols(4))
    End Sub

    ''' <summary>
    ''' fEndRow and fTotalInputRows carry results back by reference; fStartRow and column are ByVal
    ''' and are reused here as loop counters.
    ''' </summary>
    Public Sub WriteReportSheet(ByRef fEndRow As Integer, ByVal fStartRow As Integer, ByVal column As Integer, ByVal showCalculated As Integer, ByRef fTotalInputRows As Integer, ByVal tableType As Integer)
        Dim currentPeriodLabel As String = String.Empty
        Dim previousPeriodLabel As String = String.Empty
        Dim scalePercentText As String = String.Empty

        ' A positive fEndRow from the caller skips the search. Otherwise rows from 8 to the row
        ' count are scanned in the given column, and the first upper-cased cell containing the
        ' marker text becomes the end row.
        If fEndRow <= 0 Then
            For fStartRow = 8 To WorkbookView.GetRowCount()
                If InStr(1, UCase(WorkbookView.GetCell(fStartRow, column)), StringTable.GetString(1771046936)) > 0 Then
                    fEndRow = fStartRow
                    Exit For
                End If
            Next
        End If

        ' Trimming happens after the search, so the fallback below uses the reduced row count.
        If WorkbookView.GetRowCount() > 200 Then WorkbookView.DeleteRowsFrom(200)

        ' When no marker was found, the data area runs to the last row.
        If fEndRow <= 0 Then fEndRow = WorkbookView.GetRowCount()

        ' Each selected block of rows 8 to fEndRow gets one text value through SelectionText.
        WorkbookView.SelectRange(8, 6, fEndRow, 10)
        WorkbookView.SelectionText = StringTable.GetString(1771091224)
        WorkbookView.SelectRange(8, 11, fEndRow, 12)
        WorkbookView.SelectionText = StringTable.GetString(1771165852)
        WorkbookView.SetCell(5, 4, StringTable.GetString(1771047017))
        WorkbookView.SetCell(5, 8, StringTable.GetString(1771047000))
        ' Each row 4 header embeds its column number between a prefix and a suffix; Str adds a
        ' leading space, which Trim removes.
        For column = 4 To 10
            WorkbookView.SetCell(4, column, StringTable.GetString(1771047356) & Trim(Str(column)) & StringTable.GetString(1771174429))
        Next
        ' center it
        WorkbookView.SelectRange(4, 4, 4, 10)
        WorkbookView.SetAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        WorkbookView.SelectRange(5, 4, 5, 10)
        WorkbookView.SetAlignment(HAlign.Left, False, VAlign.Bottom, 0)
        ' The previous label is filled only when CurrentIndex is at least 2; otherwise it stays
        ' empty in row 7 and in the footer.
        currentPeriodLabel = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        If ReportBuilder.CurrentIndex - 1 > 0 Then previousPeriodLabel = ReportBuilder.InputLines(ReportBuilder.CurrentIndex - 1)

        ' Scale is a fraction shown as a percent, so 0.25 is formatted as 25 followed by the
        ' suffix text.
        scalePercentText = FormHelpers.FormatValue(ReportBuilder.Scale * 100, StringTable.GetString(1771047348)) & StringTable.GetString(1771150234)
        WorkbookView.SetCell(6, 4, StringTable.GetString(1771145681))
        ' Several cells copy the text just written to a source cell, so they always match that
        ' source.
        WorkbookView.SetCell(6, 6, WorkbookView.GetCell(6, 4))
        WorkbookView.SetCell(6, 8, WorkbookView.GetCell(6, 4))
        ' Because LineBreak is cleared first, the column 5 header joins the percent text directly
        ' to the text that follows.
        ReportBuilder.LineBreak = String.Empty
        WorkbookView.SetCell(6, 5, scalePercentText & ReportBuilder.LineBreak & StringTable.GetString(1771047310))
        WorkbookView.SetCell(6, 7, WorkbookView.GetCell(6, 5))
        WorkbookView.SetCell(6, 9, scalePercentText)
        WorkbookView.SetCell(6, 10, WorkbookView.GetCell(6, 5))
        WorkbookView.SetCell(7, 4, previousPeriodLabel)
        WorkbookView.SetCell(7, 5, WorkbookView.GetCell(7, 4))
        WorkbookView.SetCell(7, 6, currentPeriodLabel)
        WorkbookView.SetCell(7, 7, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 8, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 9, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 10, WorkbookView.GetCell(7, 6))
        ' VB's And is bitwise and not short-circuit here. True is -1, so any nonzero showCalculated
        ' passes when ViewMode is 0.
        If WorkbookView.ViewMode = 0 And showCalculated Then
            ' Columns 11–13 get calculated headers, and columns 12 and 13 are widened to 3000.
            WorkbookView.SetCell(6, 11, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 11, StringTable.GetString(1771047325))
            WorkbookView.SetCell(6, 12, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 12, StringTable.GetString(1771068296))
            WorkbookView.SetColumnWidth(12, 3000)

            WorkbookView.SetCell(6, 13, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 13, StringTable.GetString(1771165602))
            WorkbookView.SetColumnWidth(13, 3000)
        End If
        ' This loop scans upward for the bottom row whose column 1 is non-blank; a nonzero Len
        ' converts to True. If every row is blank, the loop ends with fStartRow at 0 and
        ' fTotalInputRows becomes 1.
        For fStartRow = WorkbookView.GetRowCount() To 1 Step -1
            If Len(Trim(WorkbookView.GetCell(fStartRow, 1))) Then Exit For
        Next fStartRow
        fTotalInputRows = fStartRow + 1
        ' The footer fills column 1 of the eight rows after fTotalInputRows, leaving that row
        ' itself untouched.
        If tableType = 0 Then
            WorkbookView.SetCell(fTotalInputRows + 1, 1, StringTable.GetString(1771047402))
            WorkbookView.SetCell(fTotalInputRows + 2, 1, StringTable.GetString(1771047229) & previousPeriodLabel & StringTable.GetString(1771047199) & scalePercentText & StringTable.GetString(1771047591))
            WorkbookView.SetCell(fTotalInputRows + 3, 1, StringTable.GetString(1771047601) & previousPeriodLabel & StringTable.GetString(1771047578))
            WorkbookView.SetCell(fTotalInputRows + 4, 1, StringTable.GetString(1771047630) & currentPeriodLabel & StringTable.GetString(1771047465))
            WorkbookView.SetCell(fTotalInputRows + 5, 1, StringTable.GetString(1771047545) & currentPeriodLabel & StringTable.GetString(1771047490) & scalePercentText & StringTable.GetString(1771047591))
            WorkbookView.SetCell(fTotalInputRows + 6, 1, StringTable.GetString(1771047832) & currentPeriodLabel & StringTable.GetString(1771047916))
            WorkbookView.SetCell(fTotalInputRows + 7, 1, StringTable.GetString(1771047896) & scalePercentText & StringTable.GetString(1771047740) & scalePercentText & StringTable.GetString(1771047680) & scalePercentText & StringTable.GetString(1771047799))
            WorkbookView.SetCell(fTotalInputRows + 8, 1, StringTable.GetString(1771046051) & currentPeriodLabel & StringTable.GetString(1771046023))
        End If
        ' The zoom is 90 for tableType 0 and 55 otherwise; the selector is set first and its value
        ' is then applied to the window.
        If tableType = 0 Then
            ZoomSelector.Value = 90
        Else
            ZoomSelector.Value = 55
        End If
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = CInt(ZoomSelector.Value)
    End Sub

    ''' <summary>
    ''' Selects column 1 of the row, sets both sort flags, and reports 1 through fDurationColumn;
    ''' the incoming value is ignored.
    ''' </summary>
    Public Sub ResetCell(ByVal row As Integer, ByRef fDurationColumn As Integer)
        WorkbookView.SelectRange(row, 1, row, 1)
        WorkbookView.SetSortDescending(True)
        WorkbookView.SetSortOrderChanged(True)
        fDurationColumn = 1
    End Sub

    ''' <summary>
    ''' groupFirstRows and groupLastRows are parallel arrays indexed by groupNumber; row and column
    ''' are only loop counters.
    ''' </summary>
    Public Sub SortRows(ByVal row As Integer, ByVal groupFirstRows() As Integer, ByVal groupNumber As Integer, ByVal groupLastRows() As Integer, ByVal column As Integer)
        Dim title As String = String.Empty
        Dim separatorPos As Integer = 0
        Dim beforeSeparator As String = String.Empty
        Dim reorderedTitle As String = String.Empty
        For row = groupFirstRows(groupNumber) To groupLastRows(groupNumber)
            ' In groups 2 and 4, a row with an empty column 3 copies columns 3–5 from the row
            ' above. Because rows are processed top-down, a run of blank rows all inherit the last
            ' filled row.
            If groupNumber = 2 Or groupNumber = 4 Then
                If Len(WorkbookView.GetCell(row, 3)) = 0 Then
                    For column = 3 To 5
                        WorkbookView.SetCell(row, column, WorkbookView.GetCell(row - 1, column))
                    Next
                End If
            End If
            title = WorkbookView.GetCell(row, 5)
            ' With no separator, separatorPos is 0, so beforeSeparator keeps the previous row's
            ' value and Mid takes the first four characters of the title. With the separator at
            ' position 4, beforeSeparator is characters 1–3 and reorderedTitle is the four
            ' characters after it, followed by beforeSeparator.
            separatorPos = InStr(1, title, StringTable.GetString(1771173437))
            If separatorPos <> 0 Then beforeSeparator = Strings.Left(title, separatorPos - 1)
            ' When a separator exists and the title lacks the expected first character, a fixed
            ' prefix is added to the part before the separator.
            If separatorPos <> 0 AndAlso Strings.Left(title, 1) <> StringTable.GetString(1771162994) Then beforeSeparator = StringTable.GetString(1771162482) & beforeSeparator
            reorderedTitle = Mid(title, separatorPos + 1, 4) & beforeSeparator
            WorkbookView.SetCell(row, 7, reorderedTitle)

        Next row
        ' Cells is zero-based, so subtracting one from the group rows and starting at column 0
        ' covers the group and its first seven columns. The rows are then sorted ascending on key
        ' 1, comparing text as numbers.
        WorkbookView.ActiveWorksheet.Cells(groupFirstRows(groupNumber) - 1, 0, groupLastRows(groupNumber) - 1, 6).Sort(SortOrientation.Rows, False, New SortKey() {New SortKey(1, SortOrder.Ascending, SortDataOption.TextAsNumbers)})
        If groupNumber = 2 Or groupNumber = 4 Then
            ' Rows are walked bottom-up, and columns 3–7 are selected wherever column 4 equals the
            ' row above; the first row is compared with the row before the group. The last
            ' selection made is therefore the topmost match.
            For row = groupLastRows(groupNumber) To groupFirstRows(groupNumber) Step -1
                If WorkbookView.GetCell(row, 4) = WorkbookView.GetCell(row - 1, 4) Then
                    WorkbookView.SelectRange(row, 3, row, 7)
                End If
            Next row
        End If

        ' Formatting is applied to column 7, the rebuilt title column, over the group's rows.
        WorkbookView.FormatRange(groupFirstRows(groupNumber), 7, groupLastRows(groupNumber), 7, Me.Left)
    End Sub
End Class
