' Recomputes surplus figures for item rows on one worksheet, rolls them up into summary rows under
' a TOTALS row, and lists ticket names against existing sheet names on a Suggestion sheet. It also
' handles zoom, a refresh request, and copying values into WorkbookForm3's grid.
' RecalculateRollups drives ReportBuilder for each item: it sets ActiveIndex, LoadRecords, Amount
' and CurrentRate, calls Calculate, then writes Surplus back, so columns 3 and 5 are inputs and
' columns 4 and 6 are outputs. The rollup pass then reads the columns 5 and 6 values written by
' that first pass. Errors in the two larger routines set ConfigFileLoader.ErrorFlag2 to 1 instead
' of being raised.
Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    Public Sub RecalculateRollups()

        On Error GoTo proc_err

        Dim shts As SpreadsheetGear.IWorksheets
        Dim rowcnt, totalsRow, lastTextRow, scanEndRow As Short
        Dim surplusTotal, baseOverRateTotal, baseAmountTotal As Double
        Dim itemRow As Short
        shts = Spreadsheet().ActiveWorkbook.Worksheets
        ' An error jumps to proc_err, which skips the switch to another sheet at the end.
        Spreadsheet().ActiveWorksheet = shts(StringTable.GetString(1771081927))

        rowcnt = 0
        ' ConfigFileLoader.Index is the shared loop variable, and items with empty text are
        ' skipped entirely.
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            If Len(ReportBuilder.ItemTexts(ConfigFileLoader.Index)) = 0 Then GoTo next_prev_ticket

            ReportBuilder.ActiveIndex = ConfigFileLoader.Index

            ReportBuilder.LoadRecords()

            ReportBuilder.Amount = ReportBuilder.BaseAmounts(ConfigFileLoader.Index)

            scanEndRow = Spreadsheet().ActiveWorksheet.UsedRange.RowCount
            ' Scanning starts at row 9, so rows above it are never recomputed; each row whose
            ' column 1 equals the item index is processed.
            rowcnt = 9
            Do While rowcnt <= scanEndRow

                If Spreadsheet()(rowcnt, 1) = ConfigFileLoader.Index Then

                    ' Calculate runs twice per matching row, with CarryValue reset to 0 each time
                    ' and the item's base amount set above. The column 3 rate gives column 4, and
                    ' the column 5 rate gives column 6.
                    ReportBuilder.CurrentRate = Spreadsheet()(rowcnt, 3)
                    ReportBuilder.CarryValue = 0
                    ReportBuilder.Calculate()
                    Spreadsheet()(rowcnt, 4) = ReportBuilder.Surplus
                    ReportBuilder.CurrentRate = Spreadsheet()(rowcnt, 5)
                    ReportBuilder.CarryValue = 0
                    ReportBuilder.Calculate()
                    Spreadsheet()(rowcnt, 6) = ReportBuilder.Surplus
                End If

                rowcnt = rowcnt + 1
            Loop

next_prev_ticket:

        Next

        ' Summary rows are only rebuilt when there is more than one item.
        If ReportBuilder.ItemCount > 1 Then

            surplusTotal = 0 : baseAmountTotal = 0 : baseOverRateTotal = 0

            ' The upward scan from the bottom of the used range finds the lowest row, not above
            ' row 9, with text in column 2. If none is found, lastTextRow stays 0 and the summary
            ' loop below does nothing.
            rowcnt = Spreadsheet().ActiveWorksheet.UsedRange.RowCount : Do While rowcnt >= 9 : If Len(Spreadsheet().cell_text(rowcnt, 2)) > 0 Then lastTextRow = rowcnt : Exit Do
                rowcnt = rowcnt - 1 : Loop

            ' The same upward scan locates the TOTALS label; summary rows run from just below it
            ' to lastTextRow.
            rowcnt = Spreadsheet().ActiveWorksheet.UsedRange.RowCount : Do While rowcnt >= 9 : If Spreadsheet().cell_text(rowcnt, 2) = "TOTALS" Then totalsRow = rowcnt : Exit Do
                rowcnt = rowcnt - 1 : Loop

            rowcnt = totalsRow + 1

            Dim summaryKey As String

            Do While rowcnt <= lastTextRow

                ' Summary and item rows are matched on the last 20 characters of column 2, so
                ' labels that differ only earlier in the text fall into the same group.
                summaryKey = Strings.Right(Spreadsheet().cell_text(rowcnt, 2), 20)

                surplusTotal = 0 : baseAmountTotal = 0 : baseOverRateTotal = 0

                ' Only item rows above the TOTALS row are summed into each summary row.
                scanEndRow = totalsRow - 1
                itemRow = 9
                Do While itemRow <= scanEndRow

                    If summaryKey = Strings.Right(Spreadsheet().cell_text(itemRow, 2), 20) Then

                        ReportBuilder.ActiveIndex = Spreadsheet()(itemRow, 1)
                        ' The summary rate is base total over the sum of base/rate, a weighted
                        ' harmonic mean. For example, bases 100 and 200 at rates 2 and 4 give 300
                        ' / (50 + 50) = 3.
                        surplusTotal = surplusTotal + Spreadsheet()(itemRow, 6)
                        baseAmountTotal = baseAmountTotal + ReportBuilder.BaseAmounts(ReportBuilder.ActiveIndex)
                        ' Rows with a zero column 6 still add to baseAmountTotal but not to baseOverRateTotal.
                        If Spreadsheet()(itemRow, 6) <> 0 Then baseOverRateTotal = baseOverRateTotal + (ReportBuilder.BaseAmounts(ReportBuilder.ActiveIndex) / Spreadsheet()(itemRow, 5))
                    End If

                    itemRow = itemRow + 1
                Loop

                Spreadsheet()(rowcnt, 6) = surplusTotal
                ' When nothing entered the denominator, column 5 keeps its old value and no
                ' division by zero occurs.
                If baseOverRateTotal <> 0 Then Spreadsheet()(rowcnt, 5) = baseAmountTotal / baseOverRateTotal
                ' These two columns take PIT_TypW entries rather than anything accumulated from
                ' the item rows.
                Spreadsheet()(rowcnt, 3) = ReportBuilder.PIT_TypW(2)
                Spreadsheet()(rowcnt, 4) = ReportBuilder.PIT_TypW(1)

                rowcnt = rowcnt + 1
            Loop

        End If

        Spreadsheet().ActiveWorksheet = shts(StringTable.GetString(1771094155))

        Exit Sub

proc_err:
        ConfigFileLoader.ErrorFlag2 = 1

    End Sub

    Private Sub BuildSheetReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error GoTo proc_err

        Dim shts As SpreadsheetGear.IWorksheets
        Dim cnter, tic_cntr As Integer
        Dim sheetNames() As String
        Dim newTicketFound, ticketHasSheet As Short

        shts = Spreadsheet().ActiveWorkbook.Worksheets

        ' The sheet count is captured before a Suggestion sheet may be inserted, so the later
        ' listing covers only the original sheets.
        Spreadsheet().nbr_of_shts = shts.Count
        ReDim sheetNames(shts.Count)
        newTicketFound = 0
        ticketHasSheet = 0

        cnter = 0 : tic_cntr = 0

        ' sheetNames is 1-based while shts is zero-based, hence cnter - 1.
        For cnter = 1 To Spreadsheet().nbr_of_shts
            Spreadsheet().ActiveWorksheet = shts(cnter - 1)
            sheetNames(cnter) = Spreadsheet().ActiveWorksheet.Name
        Next

        For tic_cntr = 1 To UBound(ReportBuilder.file_tics)
            If Len(ReportBuilder.file_tics(tic_cntr, 1)) = 0 Then GoTo next_fl_name
            ticketHasSheet = 0
            For cnter = 1 To Spreadsheet().nbr_of_shts

                If ReportBuilder.file_tics(tic_cntr, 1) = sheetNames(cnter) Then
                    ' A match jumps straight to the next ticket and skips the flag line.
                    ticketHasSheet = 1 : GoTo next_fl_name
                End If
            Next
            ' Only unmatched non-empty tickets get column 10 written; matched tickets keep
            ' whatever column 10 held.
            If ticketHasSheet = 0 Then ReportBuilder.file_tics(tic_cntr, 10) = "New : " : newTicketFound = 1
next_fl_name:
        Next
        cnter = 1
        If newTicketFound = 1 Then
            ' The new sheet goes in at position 0 and is made active. Row 1 holds a heading, and
            ' every ticket, empty ones included, takes one row from row 2 with its flag in column
            ' 2.
            shts.AddBefore(shts(0))
            Spreadsheet().ren_sheet(0, "Suggestion")
            Spreadsheet().ActiveWorksheet = shts("Suggestion")
            Spreadsheet().putdata(1, 1, "Ticket Nbrs for File Update")
            For tic_cntr = 1 To UBound(ReportBuilder.file_tics)
                cnter = cnter + 1
                Spreadsheet().putdata(cnter, 1, ReportBuilder.file_tics(tic_cntr, 1))
                If Len(ReportBuilder.file_tics(tic_cntr, 10)) <> 0 Then Spreadsheet().putdata(cnter, 2, ReportBuilder.file_tics(tic_cntr, 10))
            Next

        End If

        ' With no new ticket, nothing is inserted, and the listing lands at row 2 of the last
        ' sheet, which the name loop left active. With N tickets listed, the heading falls at row
        ' N+2 and sheet names start at N+3.
        cnter = cnter + 1
        Spreadsheet().putdata(cnter, 1, "Current ticket nbrs for file.")
        For tic_cntr = 1 To Spreadsheet().nbr_of_shts
            cnter = cnter + 1
            Spreadsheet().putdata(cnter, 1, sheetNames(tic_cntr))
        Next

        Spreadsheet().set_column_width(1, 5000)
        Spreadsheet().set_column_width(2, 20000)
        Spreadsheet().ActiveWorksheet.Cells(0, 0, 0, 0).WrapText = True
        Spreadsheet().ActiveWorksheet.Cells(0, 0, 0, 0).HorizontalAlignment = SpreadsheetGear.HAlign.Center
        Spreadsheet().putdata(1, 1, 1, 1)
        Spreadsheet().enable_sheet_changed(True)

        Exit Sub

proc_err:
        ConfigFileLoader.ErrorFlag2 = 1

    End Sub

    Private Sub RequestRefresh(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ReportBuilder.BkUse = 1
        SaveWorkbook(Nothing, New System.EventArgs())

    End Sub

    Private Sub ApplyZoom(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The zoom change is made while holding the workbook lock.
        Spreadsheet().GetLock()
        Spreadsheet().ActiveWorksheetWindowInfo.Zoom = GetNumericUpDown1().Value
        Spreadsheet().ReleaseLock()

    End Sub

    Private Sub CopyRowsToPreview(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Spreadsheet().GetLock()
        Dim activeCellValue As Double
        activeCellValue = Val(Spreadsheet().ActiveCell.Value)
        ' Val gives 0 for non-numeric text, so a zero or non-numeric active cell releases the lock
        ' and returns without copying.
        If activeCellValue = 0 Then Spreadsheet().ReleaseLock() : GoTo lskp

        Dim firstSourceRow As Long
        ' Values are read from the rows below the active cell, in the column to its right and the
        ' one after that.
        firstSourceRow = Spreadsheet().ActiveCell.Row + 1
        Dim sourceColumnNumber As Long
        sourceColumnNumber = Spreadsheet().ActiveCell.Column + 1
        Dim copySourceRow As Long
        copySourceRow = 0
        Dim extraRowCount As Integer
        ' The For bounds are inclusive, so ItemCount - SelectedCount + 1 rows are read. For
        ' example, 5 items with 3 selected read 3 rows.
        extraRowCount = ReportBuilder.ItemCount - ReportBuilder.SelectedCount
        Dim targetRow As Integer
        targetRow = 6
        ReportBuilder.id_oldval = 1
        WorkbookForm3.GetInstance().Show()
        For copySourceRow = firstSourceRow To firstSourceRow + extraRowCount
            targetRow = targetRow + 1

            ' Target rows start at 7 and are checked against column 1 of this form's sheet; only a
            ' positive number there lets the pair be copied into columns 4 and 6 of
            ' WorkbookForm3's grid.
            If Val(Spreadsheet().cell_text(targetRow, 1)) > 0 Then
                WorkbookForm3.GetInstance().gotvals()(targetRow, 4) = Spreadsheet()(CInt(copySourceRow), CInt(sourceColumnNumber))
                WorkbookForm3.GetInstance().gotvals()(targetRow, 6) = Spreadsheet()(CInt(copySourceRow), CInt(sourceColumnNumber + 1))
            End If

        Next

        Spreadsheet().ReleaseLock()
        ' After copying, this form closes and clears its stored instance, leaving WorkbookForm3
        ' shown.
        GetInstance().Close()
        SetInstance(Nothing)

lskp:
    End Sub

    Private Sub HandleNoop(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


    End Sub


End Class
