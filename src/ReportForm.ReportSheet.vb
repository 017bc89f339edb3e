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
        ' Repeated Dispose calls return here and never reach the base class again.
        If _disposed Then
            Return
        End If

        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If

        End If
        _disposed = True
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Only indices 1–4 are read, so Cols needs at least five elements.
    ''' </summary>
    Public Sub ApplyColumnWidths(ByVal Cols() As Integer)
        WorkbookView.SetCheckColumn(Cols(1))
        WorkbookView.SetCommandColumn(Cols(2))
        WorkbookView.SetTypeColumn(Cols(3))
        WorkbookView.SetDescriptionColumn(Cols(4))
    End Sub

    Public Sub WriteReportSheet(ByRef fEndRow As Integer, ByVal fStartRow As Integer, ByVal fTotalHoursCol As Integer, ByVal fFillFormula As Integer, ByRef fTotalInputRows As Integer, ByVal tableType As Integer)
        Dim flayBar As String = String.Empty
        Dim fPreviousLayBar As String = String.Empty
        Dim fAddColumn As String = String.Empty

        If fEndRow <= 0 Then
            ' fEndRow is ByRef, so the caller receives the first row at or below 8 whose
            ' uppercased total-hours text contains the marker.
            For fStartRow = 8 To WorkbookView.GetRowCount()
                If InStr(1, UCase(WorkbookView.GetCell(fStartRow, fTotalHoursCol)), StringTable.GetString(1771046936)) > 0 Then
                    fEndRow = fStartRow
                    Exit For
                End If
            Next
        End If

        If WorkbookView.GetRowCount() > 200 Then WorkbookView.DeleteRowsFrom(200)

        ' With no marker row, the whole sheet, capped above, is the range.
        If fEndRow <= 0 Then fEndRow = WorkbookView.GetRowCount()

        WorkbookView.SelectRange(8, 6, fEndRow, 10)
        WorkbookView.SelectionText = StringTable.GetString(1771091224)
        WorkbookView.SelectRange(8, 11, fEndRow, 12)
        WorkbookView.SelectionText = StringTable.GetString(1771165852)
        WorkbookView.SetCell(5, 4, StringTable.GetString(1771047017))
        WorkbookView.SetCell(5, 8, StringTable.GetString(1771047000))
        For fTotalHoursCol = 4 To 10
            ' Str puts a leading space before positive numbers; Trim removes it.
            WorkbookView.SetCell(4, fTotalHoursCol, StringTable.GetString(1771047356) & Trim(Str(fTotalHoursCol)) & StringTable.GetString(1771174429))
        Next
        ' center it
        WorkbookView.SelectRange(4, 4, 4, 10)
        WorkbookView.SetAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        WorkbookView.SelectRange(5, 4, 5, 10)
        WorkbookView.SetAlignment(HAlign.Left, False, VAlign.Bottom, 0)
        flayBar = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        ' The previous line is read only when CurrentIndex is above 1; otherwise it stays empty.
        If ReportBuilder.CurrentIndex - 1 > 0 Then fPreviousLayBar = ReportBuilder.InputLines(ReportBuilder.CurrentIndex - 1)

        ' Scale is shown as a percentage, e.g. 0.25 gives 25 before formatting.
        fAddColumn = FormHelpers.FormatValue(ReportBuilder.Scale * 100, StringTable.GetString(1771047348)) & StringTable.GetString(1771150234)
        WorkbookView.SetCell(6, 4, StringTable.GetString(1771145681))
        WorkbookView.SetCell(6, 6, WorkbookView.GetCell(6, 4))
        WorkbookView.SetCell(6, 8, WorkbookView.GetCell(6, 4))
        ' This changes shared ReportBuilder state, so the label below has no break.
        ReportBuilder.LineBreak = String.Empty
        WorkbookView.SetCell(6, 5, fAddColumn & ReportBuilder.LineBreak & StringTable.GetString(1771047310))
        WorkbookView.SetCell(6, 7, WorkbookView.GetCell(6, 5))
        WorkbookView.SetCell(6, 9, fAddColumn)
        WorkbookView.SetCell(6, 10, WorkbookView.GetCell(6, 5))
        WorkbookView.SetCell(7, 4, fPreviousLayBar)
        WorkbookView.SetCell(7, 5, WorkbookView.GetCell(7, 4))
        WorkbookView.SetCell(7, 6, flayBar)
        WorkbookView.SetCell(7, 7, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 8, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 9, WorkbookView.GetCell(7, 6))
        WorkbookView.SetCell(7, 10, WorkbookView.GetCell(7, 6))
        ' VB's And is bitwise and not short-circuit here. True is -1, so any nonzero fFillFormula
        ' passes when ViewMode is 0.
        If WorkbookView.ViewMode = 0 And fFillFormula Then
            WorkbookView.SetCell(6, 11, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 11, StringTable.GetString(1771047325))
            WorkbookView.SetCell(6, 12, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 12, StringTable.GetString(1771068296))
            WorkbookView.SetColumnWidth(12, 3000)

            WorkbookView.SetCell(6, 13, StringTable.GetString(1771146851))
            WorkbookView.SetCell(7, 13, StringTable.GetString(1771165602))
            WorkbookView.SetColumnWidth(13, 3000)
        End If
        ' Scan upward for the last row with text in column 1; a nonzero Len counts as True. With
        ' no such row the loop ends at 0, so fTotalInputRows becomes 1. For example, last text on
        ' row 40 gives 41, and the notes below go to rows 42–49.
        For fStartRow = WorkbookView.GetRowCount() To 1 Step -1
            If Len(Trim(WorkbookView.GetCell(fStartRow, 1))) Then Exit For
        Next fStartRow
        fTotalInputRows = fStartRow + 1
        If tableType = 0 Then
            WorkbookView.SetCell(fTotalInputRows + 1, 1, StringTable.GetString(1771047402))
            WorkbookView.SetCell(fTotalInputRows + 2, 1, StringTable.GetString(1771047229) & fPreviousLayBar & StringTable.GetString(1771047199) & fAddColumn & StringTable.GetString(1771047591))
            WorkbookView.SetCell(fTotalInputRows + 3, 1, StringTable.GetString(1771047601) & fPreviousLayBar & StringTable.GetString(1771047578))
            WorkbookView.SetCell(fTotalInputRows + 4, 1, StringTable.GetString(1771047630) & flayBar & StringTable.GetString(1771047465))
            WorkbookView.SetCell(fTotalInputRows + 5, 1, StringTable.GetString(1771047545) & flayBar & StringTable.GetString(1771047490) & fAddColumn & StringTable.GetString(1771047591))
            WorkbookView.SetCell(fTotalInputRows + 6, 1, StringTable.GetString(1771047832) & flayBar & StringTable.GetString(1771047916))
            WorkbookView.SetCell(fTotalInputRows + 7, 1, StringTable.GetString(1771047896) & fAddColumn & StringTable.GetString(1771047740) & fAddColumn & StringTable.GetString(1771047680) & fAddColumn & StringTable.GetString(1771047799))
            WorkbookView.SetCell(fTotalInputRows + 8, 1, StringTable.GetString(1771046051) & flayBar & StringTable.GetString(1771046023))
        End If
        If tableType = 0 Then
            ZoomSelector.Value = 90
        Else
            ZoomSelector.Value = 55
        End If
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = CInt(ZoomSelector.Value)
    End Sub

    Public Sub ResetCell(ByVal fLayBarColumn As Integer, ByRef fDurationColumn As Integer)
        WorkbookView.SelectRange(fLayBarColumn, 1, fLayBarColumn, 1)
        WorkbookView.SetSortDescending(True)
        WorkbookView.SetSortOrderChanged(True)
        ' ByRef, so the caller's duration column resets to 1.
        fDurationColumn = 1
    End Sub

    Public Sub SortRows(ByVal fLayBarColumn As Integer, ByVal fTitleColumn() As Integer, ByVal fColNum As Integer, ByVal fEndCol() As Integer, ByVal fStartCol As Integer)
        Dim fTitle As String = String.Empty
        Dim fchar As Integer = 0
        Dim LayBar As String = String.Empty
        Dim LayBar2 As String = String.Empty
        For fLayBarColumn = fTitleColumn(fColNum) To fEndCol(fColNum)
            ' Groups 2 and 4 fill down: a row with an empty column 3 copies columns 3–5 from the
            ' row above. Rows are processed top-down, so a run of blanks repeats the last filled
            ' row.
            If fColNum = 2 Or fColNum = 4 Then
                If Len(WorkbookView.GetCell(fLayBarColumn, 3)) = 0 Then
                    For fStartCol = 3 To 5
                        WorkbookView.SetCell(fLayBarColumn, fStartCol, WorkbookView.GetCell(fLayBarColumn - 1, fStartCol))
                    Next
                End If
            End If
            fTitle = WorkbookView.GetCell(fLayBarColumn, 5)
            ' With no separator, fchar is 0, so LayBar keeps the previous row's value and Mid
            ' takes the first four characters of the title. With the separator at position 4,
            ' LayBar is characters 1–3 and LayBar2 is the four characters after it, followed by
            ' LayBar.
            fchar = InStr(1, fTitle, StringTable.GetString(1771173437))
            If fchar <> 0 Then LayBar = Strings.Left(fTitle, fchar - 1)
            If fchar <> 0 AndAlso Strings.Left(fTitle, 1) <> StringTable.GetString(1771162994) Then LayBar = StringTable.GetString(1771162482) & LayBar
            LayBar2 = Mid(fTitle, fchar + 1, 4) & LayBar
            WorkbookView.SetCell(fLayBarColumn, 7, LayBar2)

        Next fLayBarColumn
        ' SpreadsheetGear's Cells indexes are zero-based, so both row bounds shift down by one.
        ' The sort key index counts from the range's first column, so key 1 is its second column.
        ' TextAsNumbers sorts numeric text as numbers.
        WorkbookView.ActiveWorksheet.Cells(fTitleColumn(fColNum) - 1, 0, fEndCol(fColNum) - 1, 6).Sort(SortOrientation.Rows, False, New SortKey() {New SortKey(1, SortOrder.Ascending, SortDataOption.TextAsNumbers)})
        If fColNum = 2 Or fColNum = 4 Then
            For fLayBarColumn = fEndCol(fColNum) To fTitleColumn(fColNum) Step -1
                If WorkbookView.GetCell(fLayBarColumn, 4) = WorkbookView.GetCell(fLayBarColumn - 1, 4) Then
                    WorkbookView.SelectRange(fLayBarColumn, 3, fLayBarColumn, 7)
                End If
            Next fLayBarColumn
        End If

        WorkbookView.FormatRange(fTitleColumn(fColNum), 7, fEndCol(fColNum), 7, Me.Left)
    End Sub
End Class
