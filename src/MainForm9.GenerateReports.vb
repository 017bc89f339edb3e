Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports SpreadsheetGear
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports LarcomAndYoung.Windows.Forms
Imports SpreadsheetGear.Drawing
Imports SpreadsheetGear.Windows.Forms
Imports System.Text
Imports System.Drawing.Printing

Partial Public NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole chain on one click; sender and e are not read. Results go into PrimaryView,
    ''' SecondaryView, RestrictionsView, ExportView and MainView and into ReportBuilder fields, and
    ''' ProgressIndicator moves to 20, 40, 50, 60, 80 and 100 as stages finish, with 80 reached only
    ''' when the restriction-attaching stage runs.
    ''' </summary>
    Private Sub GenerateReports(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunButton.Click

        ' Initialising with Nothing gives numeric locals 0 and leaves arrays unallocated until
        ' ReDim. Later steps rely on these starting values: runningTotal begins at 0 for the
        ' daybook totals, and lastRow stays 0 when the daybook has no delivery-address row, which
        ' makes every ReDim size 0 and the row loops empty.
        Dim scanRow As Integer = Nothing
        Dim runningTotal As Double = Nothing
        Dim outRow As Integer = Nothing
        Dim fileYear As String = String.Empty
        Dim codeFound As Integer = Nothing
        Dim lastChar As String = String.Empty
        Dim trimFlag As Integer = Nothing
        Dim accountNo As Integer = Nothing
        ' Arrays without a suffix belong to the daybook pass and those ending in 2 to the breach
        ' pass. All are indexed by source sheet row, so element r describes row r, and element r -
        ' 1 is read when deciding whether an account name carries over from the row above.
        Dim grandTotals As Double() = Nothing
        Dim supplierTotals As Double() = Nothing
        Dim paidAmounts As Double() = Nothing
        Dim statusCodes As String() = Nothing
        Dim accountNumbers As Integer() = Nothing
        Dim accountNames As String() = Nothing
        Dim grossAmounts As Double() = Nothing
        Dim references As String() = Nothing
        Dim codes As String() = Nothing
        ' lastRow and row are Single but serve as array bounds and indices; VB converts them to
        ' Integer, which loses nothing for whole row numbers.
        Dim lastRow As Single = Nothing
        Dim row As Single = Nothing
        Dim amountColumn As Integer = Nothing
        Dim monthIndex As Integer = Nothing
        Dim abortFlag As Integer = Nothing
        Dim grossColumn As Integer = Nothing
        Dim grandTotals2 As Double() = Nothing
        Dim supplierTotals2 As Double() = Nothing
        Dim accountNames2 As String() = Nothing
        Dim grossAmounts2 As Double() = Nothing
        Dim paidAmounts2 As Double() = Nothing
        Dim statusCodes2 As String() = Nothing
        Dim accountNumbers2 As Integer() = Nothing
        Dim references2 As String() = Nothing
        Dim codes2 As String() = Nothing
        Dim row2 As Single = Nothing

        ' Set before the first log write, so a failure writing to ReportBuilder.LogFileNumber also
        ' goes to ErrorHandler.
        On Error GoTo ErrorHandler
        ' The literal """" is a string holding one double-quote character, so these lines write a
        ' lone quote. The file number must already be open for output, since PrintLine writes to
        ' it directly.
        PrintLine(ReportBuilder.LogFileNumber, """")
        PrintLine(ReportBuilder.LogFileNumber, """")
        PrintLine(ReportBuilder.LogFileNumber, """" + "Started agr tab" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
        PrintLine(ReportBuilder.LogFileNumber, """")
        PrintLine(ReportBuilder.LogFileNumber, """")
        ' All five views are emptied first. Later loops take their bounds from UsedRange.RowCount
        ' of these views, so cells left from an earlier run would stretch those loops and carry
        ' old rows into the export and the report.
        PrimaryView.ClearAllCells(RangeClearOptions.All)
        SecondaryView.ClearAllCells(RangeClearOptions.All)
        RestrictionsView.ClearAllCells(RangeClearOptions.All)
        ExportView.ClearAllCells(RangeClearOptions.All)
        MainView.ClearAllCells(RangeClearOptions.All)
        ' Finds the first month, January to December, whose current-culture name occurs
        ' case-insensitively in ReportBuilder.ConfigValues(5), and stores its number in
        ' ReportBuilder.Flags(10). In an English culture a value containing "MARCH" stops at 3. If
        ' no name occurs, Flags(10) keeps whatever it held before, and both default file names use
        ' that.
        monthIndex = 1

        While monthIndex <= 12
            If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(MonthName(monthIndex))) > 0 Then
                ReportBuilder.Flags(10) = monthIndex : Exit While
            End If
            monthIndex = monthIndex + 1
        End While

        ' The year is read from the last four characters of the current input line. Val stops at
        ' the first character that is not part of a number, so "03/2024" gives 2024 and a line
        ' ending in four letters gives 0.
        Dim inputLine As String = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        Dim periodYear As Integer = CInt(Val(Microsoft.VisualBasic.Right(inputLine, 4)))

        ' When the month is 12, the line contains a slash and its first two characters differ from
        ' a string-table value, the year drops by one, so 2024 becomes 2023. Otherwise the year
        ' from the line is used unchanged.
        If ReportBuilder.Flags(10) = 12 Then
            If InStr(inputLine, "/") <> 0 Then

                If Microsoft.VisualBasic.Left(inputLine, 2) <> StringTable.GetString(1771152618) Then
                    periodYear = periodYear - 1
                End If

            End If
        End If

        ' Str puts a leading space before positive numbers, which Trim removes, so month 3 and
        ' year 2024 give the string-table prefix, then "32024", then the string-table suffix. The
        ' month is not zero-padded.
        Dim defaultFileName As String = StringTable.GetString(1771114547) + Trim(Str(ReportBuilder.Flags(10))) + Trim(Str(periodYear)) + StringTable.GetString(1771114496)

        ' GetInstance() supplies the form whose OpenDialog serves both file choices, so its file
        ' name, title, folder and filter are set again before each ShowDialog. The dialog starts
        ' in ReportBuilder.BasePath and lists only names matching *.xls*.
        GetInstance().OpenDialog.FileName = defaultFileName
        GetInstance().OpenDialog.Title = "Select The Month's Supply DAYBOOK"
        GetInstance().OpenDialog.InitialDirectory = ReportBuilder.BasePath
        GetInstance().OpenDialog.Filter = "All Excels (*.xls*)|*.xls*"
        GetInstance().OpenDialog.ShowDialog()

        Dim firstFile As String = GetInstance().OpenDialog.FileName

        ' Everything after this needs a non-empty file name. With an empty one the method goes
        ' straight to Exit Sub, leaving all five views cleared.
        If Len(firstFile) <> 0 Then

            ' ReportBuilder.OpenStatus is handed to OpenWorkbook. primaryBook and primarySheets
            ' are captured right after opening, and primarySheets(0) is later used both as the
            ' rebuilt control sheet and as the size reference for MainView formatting.
            PrimaryView.OpenWorkbook(firstFile, ReportBuilder.OpenStatus)
            Dim primaryBook As SpreadsheetGear.IWorkbook = PrimaryView.ActiveWorkbook
            Dim primarySheets As SpreadsheetGear.IWorksheets = primaryBook.Worksheets
            ' Sheets are deleted at index 1 and then at index 2, and at index 2 up to twice more
            ' while more than one sheet remains; primarySheets(0), the first remaining sheet, is
            ' made active again once the data has been collected.
            PrimaryView.ActiveSheetIndex = 1
            PrimaryView.DeleteSheet(PrimaryView.ActiveSheetIndex, 1)
            PrimaryView.ActiveSheetIndex = 2
            PrimaryView.DeleteSheet(PrimaryView.ActiveSheetIndex, 1)

            If primarySheets.Count > 1 Then
                PrimaryView.ActiveSheetIndex = 2
                PrimaryView.DeleteSheet(PrimaryView.ActiveSheetIndex, 1)
            End If

            If primarySheets.Count > 1 Then
                PrimaryView.ActiveSheetIndex = 2
                PrimaryView.DeleteSheet(PrimaryView.ActiveSheetIndex, 1)
            End If

            ' Two daybook layouts are told apart from row 7. If column 3 of that row reads
            ' "Purchase", paid amounts and totals come from column 5 and status letters are looked
            ' for; otherwise they come from column 3. Gross amounts come from column 5 when row 7,
            ' column 5 reads "Gross Paid", else from column 4.
            If PrimaryView.GetCellValueText(7, 3) = "Purchase" Then
                amountColumn = 5
            Else
                amountColumn = 3
            End If

            If PrimaryView.GetCellValueText(7, 5) = "Gross Paid" Then
                grossColumn = 5
            Else
                grossColumn = 4
            End If

            Dim calcSet As SpreadsheetGear.IWorkbookSet

            ' lastRow becomes the first row whose column 1 text is exactly "Delivery Address : ",
            ' trailing space included. Entries are read only from row 8 down to that row; with no
            ' such row, lastRow stays 0 and nothing is collected.
            For row = 1 To PrimaryView.ActiveWorksheet.UsedRange.RowCount
                If PrimaryView.GetCellValueText(row, 1) = "Delivery Address : " Then
                    lastRow = row : Exit For
                End If
            Next

            ' ReDim n gives indices 0 to n, so each array has one slot per sheet row up to
            ' lastRow, and row - 1 is still in range for the first processed row, 8. Slots never
            ' assigned keep 0 or Nothing, which the output step treats as no entry.
            ReDim codes(lastRow) : ReDim references(lastRow) : ReDim accountNumbers(lastRow) : ReDim accountNames(lastRow) : ReDim grossAmounts(lastRow) : ReDim statusCodes(lastRow)
            ReDim paidAmounts(lastRow) : ReDim supplierTotals(lastRow) : ReDim grandTotals(lastRow)

            For row = 8 To lastRow

                ' An "Account No :" row sets the account for itself and every following row until
                ' the next such row. Characters 13 and 14 are parsed with Val, so "Account No :7
                ' Acme" gives 7 (from "7 ") and "Account No :12Acme" gives 12; with only two
                ' characters read, the account ranges from 0 to 99.
                If Microsoft.VisualBasic.Left(PrimaryView.GetCellValueText(row, 1), 12) = "Account No :" Then
                    accountNo = CInt(Val(Trim(Mid(PrimaryView.GetCellValueText(row, 1), 13, 2))))
                End If

                accountNumbers(row) = accountNo

                ' The name is copied from the row above when the account is unchanged and
                ' non-zero. Otherwise it is cut from this row's column 1 text after the account
                ' digits: from character 15 for one-digit accounts and from 16 for two-digit ones.
                ' With "Account No :7 Acme Ltd", character 15 starts "Acme Ltd".
                If accountNo = accountNumbers(row - 1) And accountNumbers(row - 1) <> 0 Then
                    accountNames(row) = accountNames(row - 1)
                ElseIf accountNo < 10 Then
                    accountNames(row) = Trim(Mid(PrimaryView.GetCellValueText(row, 1), 15, Len(PrimaryView.GetCellValueText(row, 1))))
                Else
                    accountNames(row) = Trim(Mid(PrimaryView.GetCellValueText(row, 1), 16, Len(PrimaryView.GetCellValueText(row, 1))))
                End If

                ' A row counts as an entry only when column 2 is non-empty. Other rows still pass
                ' through the account tracking above and the total-label checks below.
                If Len(PrimaryView.GetCellValueText(row, 2)) = 0 Then
                Else
                    codes(row) = PrimaryView.GetCellValueText(row, 1)
                    references(row) = PrimaryView.GetCellValueText(row, 2)
                    ' Gross is converted from the cell's displayed text with CDbl. If that text is
                    ' not a number, the error handler shows a message and resumes on the next
                    ' statement, leaving the slot at 0.
                    grossAmounts(row) = CDbl(PrimaryView.GetCellText(row, grossColumn))
                    trimFlag = 0 : lastChar = String.Empty
                    ' A single trailing marker character is removed from the reference: one of * (
                    ' ) ! - or a string-table value. So "A1234*" becomes "A1234". Only the last
                    ' character is checked, so "A1234**" keeps one asterisk.
                    lastChar = Microsoft.VisualBasic.Right(references(row), 1)

                    If lastChar = "*" Or lastChar = "(" Or lastChar = ")" Or lastChar = StringTable.GetString(1771172251) Or lastChar = "!" Or lastChar = "-" Then
                        trimFlag = 1
                    End If

                    If trimFlag = 1 Then
                        references(row) = Microsoft.VisualBasic.Left(references(row), Len(references(row)) - 1)
                    End If

                    ' Status letters apply only to the layout with amounts in column 5. Columns 3
                    ' and 5 are checked in turn, and a later match overwrites an earlier one. B is
                    ' matched in either case and stored upper-case; C is matched only as an
                    ' upper-case letter.
                    codeFound = 0

                    If amountColumn = 5 Then

                        If UCase(Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 3), 1)) = "B" Then
                            statusCodes(row) = UCase(Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 3), 1)) : codeFound = 1
                        End If

                        If UCase(Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 5), 1)) = "B" Then
                            statusCodes(row) = UCase(Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 5), 1)) : codeFound = 1
                        End If

                        If Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 3), 1) = "C" Then
                            statusCodes(row) = Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 3), 1) : codeFound = 1
                        End If

                        If Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 5), 1) = "C" Then
                            statusCodes(row) = Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 5), 1) : codeFound = 1
                        End If

                    End If

                    ' Len returns an Integer and codeFound = 0 a Boolean, so And works bitwise
                    ' with True as -1. A 6-character amount with no status letter gives 6 And -1 =
                    ' 6, while a status letter gives 6 And 0 = 0. So the amount is read only when
                    ' the cell has text and no letter was found.
                    If (Len(PrimaryView.GetCellValueText(row, amountColumn)) And codeFound = 0) <> 0 Then

                        ' Zero amounts are not stored. The slot stays 0, and the row is written
                        ' later only if it carries a status letter.
                        If CDbl(PrimaryView.GetCellText(row, amountColumn)) <> 0 Then
                            paidAmounts(row) = CDbl(PrimaryView.GetCellText(row, amountColumn))
                        End If

                    End If

                End If

                ' Totals are recognised from column 1 and read from the amount column: text ending
                ' in "Total Suppliers on" is a supplier subtotal, and text starting with "Grand
                ' Total On" is a grand total. Texts shorter than 18 characters are skipped, which
                ' also skips a grand-total text of 14 to 17 characters.
                If Len(PrimaryView.GetCellValueText(row, 1)) >= 18 Then

                    If Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 1), 18) = "Total Suppliers on" Then
                        supplierTotals(row) = CDbl(PrimaryView.GetCellText(row, amountColumn))
                    End If

                    If Microsoft.VisualBasic.Left(PrimaryView.GetCellValueText(row, 1), 14) = "Grand Total On" Then
                        grandTotals(row) = CDbl(PrimaryView.GetCellText(row, amountColumn))
                    End If

                End If

            Next

            ' Scans from the bottom of the used range up to lastRow for a "Grand Total Paid On"
            ' line, and splits the period it names into ReportBuilder.ConfigValues(9) and (11).
            ' Because the scan runs upward, the match nearest lastRow is applied last, and its
            ' values are the ones kept.
            For row = PrimaryView.ActiveWorksheet.UsedRange.RowCount To lastRow Step -1

                If Microsoft.VisualBasic.Left(PrimaryView.GetCellValueText(row, 1), 19) = "Grand Total Paid On" Then
                    Dim spacePos As Short
                    ' periodText is everything after the first space of the text: for a
                    ' 40-character text whose first space is at 6, it is the last 34 characters.
                    ' toPos is the 1-based position of " to " in it, or 0 when absent.
                    spacePos = CShort(InStr(PrimaryView.GetCellValueText(row, 1), " "))
                    Dim periodText As String = Microsoft.VisualBasic.Right(PrimaryView.GetCellValueText(row, 1), Len(PrimaryView.GetCellValueText(row, 1)) - spacePos)
                    Dim toPos As Short
                    toPos = CShort(InStr(periodText, " to "))
                    Dim splitPos As Integer = 0

                    ' The split point is the character 4 or 5 places after toPos that equals a
                    ' string-table value. With " to " at 10, characters 14 and then 15 are tested;
                    ' the Len check keeps the first Mid inside the text.
                    If Len(periodText) >= toPos + 4 Then

                        If Mid(periodText, toPos + 4, 1) = StringTable.GetString(1771161778) Then
                            splitPos = toPos + 4
                        ElseIf Mid(periodText, toPos + 5, 1) = StringTable.GetString(1771161778) Then
                            splitPos = toPos + 5
                        End If

                    End If

                    ' With a split at 14 in a 30-character periodText, ConfigValues(11) gets
                    ' characters 15 to 30 and ConfigValues(9) gets the first 13, dropping the
                    ' split character itself. Without a split point, the whole periodText goes to
                    ' ConfigValues(9) and ConfigValues(11) is emptied.
                    If splitPos > 0 And Len(periodText) > splitPos Then
                        ReportBuilder.ConfigValues(11) = Mid(periodText, splitPos + 1, Len(periodText) - splitPos)
                        ReportBuilder.ConfigValues(9) = Microsoft.VisualBasic.Left(periodText, splitPos - 1)
                    End If

                    If splitPos = 0 And Len(periodText) > 0 Then
                        ReportBuilder.ConfigValues(11) = "" : ReportBuilder.ConfigValues(9) = periodText
                    End If

                End If

            Next

            ' The sheet is cleared only now, after every needed value has been copied into the
            ' arrays; the same view is then rebuilt as the payment control sheet.
            PrimaryView.ClearAllCells(RangeClearOptions.All)
            GetInstance().PrimaryView.ActiveSheetIndex = 1

            ' primarySheets(0) becomes the active worksheet and is renamed, and hiding the tabs
            ' leaves it as the only sheet shown.
            GetInstance().PrimaryView.ActiveWorksheet = primarySheets(0)

            GetInstance().PrimaryView.SetSheetName(1, "Payment Control Sheet")
            primaryBook.WindowInfo.DisplayWorkbookTabs = False

            ' In report mode 4, the heading carries a year cut from the file name: the last eight
            ' characters, then their first four. A name ending "2024.xls" gives "2024". Names
            ' shorter than eight characters leave fileYear empty.
            If ReportBuilder.ReportMode = 4 Then

                If Len(firstFile) >= 8 Then
                    fileYear = Microsoft.VisualBasic.Right(firstFile, 8)
                    fileYear = Microsoft.VisualBasic.Left(fileYear, 4)
                End If

                GetInstance().PrimaryView.SetFormattedCell(2, 1, "VarSum - " + fileYear)
            End If

            ' Row 3 shows the full path of the chosen daybook. Rows 5 to 7 carry centred column
            ' headings, with the row 6, column 1 text taken from the string table.
            GetInstance().PrimaryView.SetFormattedCell(3, 1, firstFile)
            GetInstance().PrimaryView.SelectRange(5, 1, 7, 4)
            GetInstance().PrimaryView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
            GetInstance().PrimaryView.SetFormattedCell(5, 1, "Company Name")
            GetInstance().PrimaryView.SetFormattedCell(6, 1, StringTable.GetString(1771136278))
            GetInstance().PrimaryView.SetFormattedCell(7, 1, "Purchase Ledger")
            GetInstance().PrimaryView.SetFormattedCell(5, 2, "Postings Period")
            GetInstance().PrimaryView.SetFormattedCell(6, 2, "Purchase Ledger")
            GetInstance().PrimaryView.SetFormattedCell(7, 2, "Payment PCROS")
            GetInstance().PrimaryView.SetFormattedCell(5, 3, "Username")
            GetInstance().PrimaryView.SetFormattedCell(6, 3, "System Date")
            GetInstance().PrimaryView.SetFormattedCell(7, 3, "Purchase")
            GetInstance().PrimaryView.SetFormattedCell(7, 4, "Description")

            ' A protected sheet is unprotected with an empty password before it is written; when
            ' that succeeds, the next test sees it unprotected.
            If PrimaryView.ActiveWorksheet.ProtectContents = True Then
                PrimaryView.ActiveWorksheet.Unprotect("")
            End If

            If PrimaryView.ActiveWorksheet.ProtectContents = False Then
                PrimaryView.GetCellText(1, 3000) : PrimaryView.GetCellText(2, 2700) : PrimaryView.GetCellText(3, 3500)
                PrimaryView.GetCellText(4, 8000)
            End If

            ' outRow counts written rows; starting at 7 puts the first output row at 8, just below
            ' the headings.
            outRow = 7

            ' Output reads source rows 9 to lastRow, so an entry collected on source row 8 is not
            ' written. Each source row can add up to three output rows, in this order: an entry, a
            ' supplier subtotal and a grand total.
            For row = 9 To lastRow

                ' A row is written when it has a non-zero paid amount or a status letter.
                If paidAmounts(row) <> 0 Or Len(statusCodes(row)) <> 0 Then
                    outRow = outRow + 1

                    PrimaryView.SetFormattedCell(outRow, 1, references(row))
                    PrimaryView.SetFormattedCell(outRow, 2, CStr(accountNumbers(row)))

                    If Len(paidAmounts(row)) <> 0 Then
                        PrimaryView(outRow, 3) = CDbl(FormHelpers.FormatValue(paidAmounts(row), "#,##0.00"))
                    End If

                    ' A status letter is written after the amount into the same cell, so wherever
                    ' a letter exists the cell shows the letter.
                    If Len(statusCodes(row)) <> 0 Then
                        PrimaryView.SetFormattedCell(outRow, 3, statusCodes(row))
                    End If

                    PrimaryView.SetFormattedCell(outRow, 4, codes(row))
                    PrimaryView.SetFormattedCell(outRow, 5, accountNames(row))
                    ' Column 7 receives the gross as a number, and column 6 receives the match
                    ' key, which joins the reference to the account number.
                    PrimaryView(outRow, 7) = grossAmounts(row)

                    ' The key uses a space when the account number is one character and a
                    ' string-table separator otherwise, so account 7 with reference "A1" gives "A1
                    ' 7". The breach sheet's keys and ExportView column 16 are built the same way,
                    ' which is how rows are matched later.
                    If Len(PrimaryView.GetCellValueText(outRow, 2)) = 1 Then
                        PrimaryView.SetFormattedCell(outRow, 6, PrimaryView.GetCellValueText(outRow, 1) + " " + PrimaryView.GetCellValueText(outRow, 2))
                    Else
                        PrimaryView.SetFormattedCell(outRow, 6, PrimaryView.GetCellValueText(outRow, 1) + StringTable.GetString(1771161778) + PrimaryView.GetCellValueText(outRow, 2))
                    End If

                End If

                ' Each supplier subtotal adds a labelled line with the subtotal in column 3, and
                ' the formatted subtotal is added to runningTotal.
                If supplierTotals(row) <> 0 Then
                    outRow = outRow + 1
                    PrimaryView.SetFormattedCell(outRow, 4, "******** Account No :" + CStr(accountNumbers(row)) + StringTable.GetString(1771068376))
                    PrimaryView(outRow, 3) = CDbl(Convert.ToString(supplierTotals(row)))
                    runningTotal = runningTotal + CDbl(FormHelpers.FormatValue(supplierTotals(row), "#,##0.00"))
                End If

                ' The grand total line shows runningTotal, the sum of the subtotals written so
                ' far, not the amount read from the daybook; that amount only decides where the
                ' line goes. Subtotals of 100.50 and 200.25 give a grand total line of 300.75.
                If grandTotals(row) <> 0 Then
                    outRow = outRow + 1
                    PrimaryView.SetFormattedCell(outRow, 4, "Grand Total Paid")
                    PrimaryView(outRow, 3) = CDbl(FormHelpers.FormatValue(runningTotal, "#,##0.00"))
                End If

            Next

            ' Cells here is SpreadsheetGear's zero-based range, so (4, 0, outRow, 0) is column A
            ' from one-based row 5 to row outRow + 1.
            PrimaryView.ActiveWorksheet.Cells(4, 0, outRow, 0).HorizontalAlignment = HAlign.Left

            PrimaryView.ActiveWorksheet.Cells(7, 1, outRow, 1).HorizontalAlignment = HAlign.Center

            PrimaryView.ActiveWorksheet.Cells(7, 2, outRow, 2).HorizontalAlignment = HAlign.Right

            PrimaryView.ActiveWorksheet.Cells(4, 0, outRow, 0).VerticalAlignment = VAlign.Bottom
            PrimaryView.ActiveWorksheet.Cells(7, 1, outRow, 4).VerticalAlignment = VAlign.Bottom
            PrimaryView.SelectRange(8, 3, outRow + 1, 3)

            PrimaryView.SetFontName("Tahoma")
            ' The row limit is lastRow + 10 but never below 30: a daybook with lastRow 12 gives
            ' 22, which is raised to 30.
            PrimaryView.ColumnLimit = 15
            PrimaryView.RowLimit(CInt(lastRow + 10))

            If PrimaryView.RowLimit() < 30 Then
                PrimaryView.RowLimit(30)
            End If

            ' The zero-based column 1, which is column B holding the account numbers, takes its
            ' number format from the string table over its whole height.
            PrimaryView.ActiveWorksheet.Cells(1, 1, PrimaryView.RowLimit(), 1).EntireColumn.NumberFormat = StringTable.GetString(1771172251)
            PrimaryView.ActivateCell(8, 2)

            For scanRow = 1 To 10

                If scanRow >= PrimaryView.RowLimit() Then
                    Exit For
                End If

                If InStr(1, UCase(PrimaryView.GetCellValueText(scanRow, 1)), StringTable.GetString(1771136278)) > 0 Then
                    Exit For
                End If

            Next

            PrimaryView.ShowHeadings = True
            PrimaryView.PrintRepeatRows(1100)

            PrimaryView.FormulaBarVisible = True

            ' A zero active index is moved to 1. The hidden-setting helper is then called for
            ' every page index from 1 to PageNumber, with True only for the active index. Reusing
            ' monthIndex as the counter does not disturb the month, which is already in
            ' ReportBuilder.Flags(10).
            If PrimaryView.ActiveSheetIndex = 0 Then
                PrimaryView.ActiveSheetIndex = 1
            End If

            For monthIndex = 1 To PrimaryView.PageNumber

                If PrimaryView.ActiveSheetIndex = monthIndex Then
                    PrimaryView.NoOpHiddenSetting(monthIndex, True)
                Else
                    PrimaryView.NoOpHiddenSetting(monthIndex, False)
                End If

            Next

            ' calcSet keeps the daybook view's workbook set for the rest of the method, and is
            ' switched to automatic calculation here.
            calcSet = PrimaryView.ActiveWorkbookSet
            calcSet.Calculation = SpreadsheetGear.Calculation.Automatic
            PrimaryView.SelectRange(8, 2, 8, 2)

            ' The generated edits are marked as unmodified in the view.
            GetInstance().PrimaryView.WorkbookModified(False)

            For scanRow = 1 To 10

                If scanRow >= PrimaryView.RowLimit() Then
                    Exit For
                End If

                If InStr(1, UCase(PrimaryView.GetCellValueText(scanRow, 1)), StringTable.GetString(1771136278)) > 0 Then
                    Exit For
                End If

            Next

            PrimaryView.ShowHeadings = True
            PrimaryView.PrintRepeatRows(1100)

            PrimaryView.FormulaBarVisible = True

            If PrimaryView.ActiveSheetIndex = 0 Then
                PrimaryView.ActiveSheetIndex = 1
            End If

            For monthIndex = 1 To PrimaryView.PageNumber

                If PrimaryView.ActiveSheetIndex = monthIndex Then
                    PrimaryView.NoOpHiddenSetting(monthIndex, True)
                Else
                    PrimaryView.NoOpHiddenSetting(monthIndex, False)
                End If

            Next

            calcSet.Calculation = SpreadsheetGear.Calculation.Automatic
            PrimaryView.SelectRange(8, 2, 8, 2)
            GetInstance().PrimaryView.WorkbookModified(False)

            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))

            PrintLine(ReportBuilder.LogFileNumber, """" + "agr tab in " + firstFile + ", for " + CStr(ReportBuilder.ReportMode))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))
            ' DoEvents lets the form repaint the progress bar and handle other queued window
            ' messages before the breach stage starts.
            ProgressIndicator.Value = 20 : System.Windows.Forms.Application.DoEvents()

            PrintLine(ReportBuilder.LogFileNumber, """" + "Started warning tab" + """")
            PrintLine(ReportBuilder.LogFileNumber, """" + "Started warning tab" + """")
            PrintLine(ReportBuilder.LogFileNumber, """" + "Started warning tab" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
            PrintLine(ReportBuilder.LogFileNumber, """" + "Started warning tab" + """")
            PrintLine(ReportBuilder.LogFileNumber, """" + "Started warning tab" + """")

            ' The breach file's default name uses the input line before the current one,
            ' ReportBuilder.CurrentIndex - 1, with the same year and December rules, while the
            ' month is still the one stored in Flags(10). CurrentIndex - 1 must be a valid index
            ' of InputLines.
            inputLine = ReportBuilder.InputLines(ReportBuilder.CurrentIndex - 1)
            periodYear = CInt(Val(Microsoft.VisualBasic.Right(inputLine, 4)))

            If ReportBuilder.Flags(10) = 12 Then

                If InStr(inputLine, "/") <> 0 Then

                    If Microsoft.VisualBasic.Left(inputLine, 2) <> StringTable.GetString(1771152618) Then
                        periodYear = periodYear - 1
                    End If

                End If

            End If

            defaultFileName = StringTable.GetString(1771114547) + Trim(Str(ReportBuilder.Flags(10))) + Trim(Str(periodYear)) + StringTable.GetString(1771114496)

            GetInstance().OpenDialog.FileName = defaultFileName
            GetInstance().OpenDialog.Title = "Save_As : Select The Month's Supply WARNING (BREACH) ORDER"
            GetInstance().OpenDialog.InitialDirectory = ReportBuilder.BasePath
            GetInstance().OpenDialog.Filter = "All Excels (*.xls*)|*.xls*"
            GetInstance().OpenDialog.ShowDialog()

            Dim secondFile As String = GetInstance().OpenDialog.FileName

            ' If no breach file is chosen, the method ends here with only the payment control
            ' sheet built and the progress bar at 20.
            If Len(secondFile) <> 0 Then
                ' The breach workbook goes through the same stages as the daybook: sheet deletion,
                ' layout detection from row 7, array collection, period parse and rebuild as a
                ' control sheet, here in SecondaryView.
                SecondaryView.OpenWorkbook(secondFile, ReportBuilder.OpenStatus)
                Dim secondaryBook As SpreadsheetGear.IWorkbook = SecondaryView.ActiveWorkbook
                Dim secondarySheets As SpreadsheetGear.IWorksheets = secondaryBook.Worksheets
                SecondaryView.ActiveSheetIndex = 1
                SecondaryView.DeleteSheet(SecondaryView.ActiveSheetIndex, 1)
                SecondaryView.ActiveSheetIndex = 2
                SecondaryView.DeleteSheet(SecondaryView.ActiveSheetIndex, 1)

                If secondaryBook.Worksheets.Count > 1 Then
                    SecondaryView.ActiveSheetIndex = 2
                    SecondaryView.DeleteSheet(SecondaryView.ActiveSheetIndex, 1)
                End If

                If secondaryBook.Worksheets.Count > 1 Then
                    SecondaryView.ActiveSheetIndex = 2
                    SecondaryView.DeleteSheet(SecondaryView.ActiveSheetIndex, 1)
                End If

                If SecondaryView.GetCellValueText(7, 3) = "Purchase" Then
                    amountColumn = 5
                Else
                    amountColumn = 3
                End If

                If SecondaryView.GetCellValueText(7, 5) = "Gross Paid" Then
                    grossColumn = 5
                Else
                    grossColumn = 4
                End If

                ' If the breach sheet has no delivery-address row, lastRow keeps the daybook's
                ' value, and the arrays and loops below use that.
                For row2 = 1 To SecondaryView.ActiveWorksheet.UsedRange.RowCount

                    If SecondaryView.GetCellValueText(row2, 1) = "Delivery Address : " Then
                        lastRow = row2 : Exit For
                    End If

                Next

                ReDim codes2(lastRow) : ReDim references2(lastRow) : ReDim accountNumbers2(lastRow) : ReDim statusCodes2(lastRow) : ReDim paidAmounts2(lastRow) : ReDim supplierTotals2(lastRow)
                ReDim accountNames2(lastRow) : ReDim grossAmounts2(lastRow) : ReDim grandTotals2(lastRow)

                For row2 = 8 To lastRow

                    If Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(row2, 1), 12) = "Account No :" Then
                        accountNo = CInt(Val(Trim(Mid(SecondaryView.GetCellValueText(row2, 1), 13, 2))))
                    End If

                    ' accountNo is not reset after the daybook pass, so breach rows above the
                    ' first "Account No :" row are given the last daybook account.
                    accountNumbers2(row2) = accountNo

                    ' Unlike the daybook pass, the name is copied from the row above whenever the
                    ' account is unchanged, including an account of 0.
                    If accountNo = accountNumbers2(row2 - 1) Then
                        accountNames2(row2) = accountNames2(row2 - 1)
                    ElseIf accountNo < 10 Then
                        accountNames2(row2) = Trim(Mid(SecondaryView.GetCellValueText(row2, 1), 15, Len(SecondaryView.GetCellValueText(row2, 1))))
                    Else
                        accountNames2(row2) = Trim(Mid(SecondaryView.GetCellValueText(row2, 1), 16, Len(SecondaryView.GetCellValueText(row2, 1))))
                    End If

                    If Len(SecondaryView.GetCellValueText(row2, 2)) = 0 Then
                    Else
                        codes2(row2) = SecondaryView.GetCellValueText(row2, 1)
                        references2(row2) = SecondaryView.GetCellValueText(row2, 2)
                        grossAmounts2(row2) = CDbl(SecondaryView.GetCellText(row2, grossColumn))
                        trimFlag = 0 : lastChar = String.Empty
                        lastChar = Microsoft.VisualBasic.Right(references2(row2), 1)

                        If lastChar = "*" Or lastChar = "(" Or lastChar = ")" Or lastChar = StringTable.GetString(1771172251) Or lastChar = "!" Or lastChar = "-" Then
                            trimFlag = 1
                        End If

                        If trimFlag = 1 Then
                            references2(row2) = Microsoft.VisualBasic.Left(references2(row2), Len(references2(row2)) - 1)
                        End If

                        codeFound = 0

                        If amountColumn = 5 Then

                            If UCase(Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 3), 1)) = "B" Then
                                statusCodes2(row2) = UCase(Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 3), 1)) : codeFound = 1
                            End If

                            If UCase(Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 5), 1)) = "B" Then
                                statusCodes2(row2) = UCase(Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 5), 1)) : codeFound = 1
                            End If

                            If Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 3), 1) = "C" Then
                                statusCodes2(row2) = Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 3), 1) : codeFound = 1
                            End If

                            If Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 5), 1) = "C" Then
                                statusCodes2(row2) = Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 5), 1) : codeFound = 1
                            End If

                        End If

                        If (Len(SecondaryView.GetCellValueText(row2, amountColumn)) And codeFound = 0) <> 0 Then

                            If CDbl(SecondaryView.GetCellText(row2, amountColumn)) <> 0 Then
                                paidAmounts2(row2) = CDbl(SecondaryView.GetCellText(row2, amountColumn))
                            End If

                        End If

                    End If

                    If Len(SecondaryView.GetCellValueText(row2, 1)) >= 18 Then

                        If Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 1), 18) = "Total Suppliers on" Then
                            supplierTotals2(row2) = CDbl(SecondaryView.GetCellText(row2, amountColumn))
                        End If

                        If Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(row2, 1), 14) = "Grand Total On" Then
                            grandTotals2(row2) = CDbl(SecondaryView.GetCellText(row2, amountColumn))
                        End If

                    End If

                Next

                ' The same period parse as for the daybook. A matching line here overwrites
                ' ConfigValues(9) and (11), so the breach file's period is the one kept when both
                ' files have the line.
                For row2 = SecondaryView.ActiveWorksheet.UsedRange.RowCount To lastRow Step -1

                    If Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(row2, 1), 19) = "Grand Total Paid On" Then
                        Dim spacePos2 As Short
                        spacePos2 = CShort(InStr(SecondaryView.GetCellValueText(row2, 1), " "))
                        Dim periodText2 As String = Microsoft.VisualBasic.Right(SecondaryView.GetCellValueText(row2, 1), Len(SecondaryView.GetCellValueText(row2, 1)) - spacePos2)
                        Dim toPos2 As Short
                        toPos2 = CShort(InStr(periodText2, " to "))
                        Dim splitPos2 As Integer = 0

                        If Len(periodText2) >= toPos2 + 4 Then

                            If Mid(periodText2, toPos2 + 4, 1) = StringTable.GetString(1771161778) Then
                                splitPos2 = toPos2 + 4
                            ElseIf Mid(periodText2, toPos2 + 5, 1) = StringTable.GetString(1771161778) Then
                                splitPos2 = toPos2 + 5
                            End If

                        End If

                        If splitPos2 > 0 And Len(periodText2) > splitPos2 Then
                            ReportBuilder.ConfigValues(11) = Mid(periodText2, splitPos2 + 1, Len(periodText2) - splitPos2)
                            ReportBuilder.ConfigValues(9) = Microsoft.VisualBasic.Left(periodText2, splitPos2 - 1)
                        End If

                        If splitPos2 = 0 And Len(periodText2) > 0 Then
                            ReportBuilder.ConfigValues(11) = "" : ReportBuilder.ConfigValues(9) = periodText2
                        End If

                    End If

                Next

                SecondaryView.ClearAllCells(RangeClearOptions.All)
                SecondaryView.ActiveSheetIndex = 1
                SecondaryView.ActiveWorksheet = secondarySheets(0)
                SecondaryView.SetSheetName(1, "Payment Control Sheet")
                secondaryBook.WindowInfo.DisplayWorkbookTabs = False

                ' Unlike the daybook heading, the year line is written whatever
                ' ReportBuilder.ReportMode is. fileYear keeps the daybook's value when the breach
                ' name is shorter than eight characters.
                If Len(secondFile) >= 8 Then
                    fileYear = Microsoft.VisualBasic.Right(secondFile, 8)
                    fileYear = Microsoft.VisualBasic.Left(fileYear, 4)
                End If

                SecondaryView.SetFormattedCell(2, 1, "VarSum - " + fileYear)
                SecondaryView.SetFormattedCell(3, 1, secondFile)
                SecondaryView.SelectRange(5, 1, 7, 4)
                SecondaryView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
                SecondaryView.SetFormattedCell(5, 1, "Company Name")
                SecondaryView.SetFormattedCell(6, 1, StringTable.GetString(1771136278))
                SecondaryView.SetFormattedCell(7, 1, "Purchase Ledger")
                SecondaryView.SetFormattedCell(5, 2, "Postings Period")
                SecondaryView.SetFormattedCell(6, 2, "Purchase Ledger")
                SecondaryView.SetFormattedCell(7, 2, "Payment PCROS")
                SecondaryView.SetFormattedCell(5, 3, "Username")
                SecondaryView.SetFormattedCell(6, 3, "System Date")
                SecondaryView.SetFormattedCell(7, 3, "Purchase")
                SecondaryView.SetFormattedCell(7, 4, "Description")

                If SecondaryView.ActiveWorksheet.ProtectContents = True Then
                    SecondaryView.ActiveWorksheet.Unprotect("")
                End If

                If SecondaryView.ActiveWorksheet.ProtectContents = False Then
                    SecondaryView.GetCellText(1, 3000) : SecondaryView.GetCellText(2, 2700)
                    SecondaryView.GetCellText(3, 3500)
                    SecondaryView.GetCellText(4, 14000)
                End If

                ' outRow restarts at 7, so breach output begins at row 8 of SecondaryView.
                outRow = 7
                runningTotal = 0

                For row2 = 9 To lastRow

                    If paidAmounts2(row2) <> 0 Or Len(statusCodes2(row2)) <> 0 Then
                        outRow = outRow + 1
                        SecondaryView.SetFormattedCell(outRow, 1, references2(row2))
                        SecondaryView.SetFormattedCell(outRow, 2, CStr(accountNumbers2(row2)))

                        If Len(paidAmounts2(row2)) <> 0 Then
                            SecondaryView(outRow, 3) = CDbl(FormHelpers.FormatValue(paidAmounts2(row2), "#,##0.00"))
                        End If

                        If Len(statusCodes2(row2)) <> 0 Then
                            SecondaryView.SetFormattedCell(outRow, 3, statusCodes2(row2))
                        End If

                        SecondaryView.SetFormattedCell(outRow, 4, codes2(row2))
                        SecondaryView.SetFormattedCell(outRow, 5, accountNames2(row2))
                        SecondaryView(outRow, 7) = grossAmounts2(row2)

                        If Len(SecondaryView.GetCellValueText(outRow, 2)) = 1 Then
                            ' SecondaryView column 6 gets the same reference-and-account key as
                            ' the daybook control sheet; it is compared with ExportView column 16
                            ' when breach rows are matched.
                            SecondaryView.SetFormattedCell(outRow, 6, SecondaryView.GetCellValueText(outRow, 1) + " " + SecondaryView.GetCellValueText(outRow, 2))
                        Else
                            SecondaryView.SetFormattedCell(outRow, 6, SecondaryView.GetCellValueText(outRow, 1) + StringTable.GetString(1771161778) + SecondaryView.GetCellValueText(outRow, 2))
                        End If

                    End If

                    If supplierTotals2(row2) <> 0 Then
                        outRow = outRow + 1
                        SecondaryView.SetFormattedCell(outRow, 4, "******** Account No :" + CStr(accountNumbers2(row2)) + StringTable.GetString(1771068376))
                        SecondaryView(outRow, 3) = CDbl(Convert.ToString(supplierTotals2(row2)))
                        ' runningTotal is reset before this loop, so it sums only the breach
                        ' workbook's supplier totals.
                        runningTotal = runningTotal + CDbl(FormHelpers.FormatValue(supplierTotals2(row2), "#,##0.00"))
                    End If

                    ' The grand total line again shows the summed subtotals of this pass rather
                    ' than the figure in the file.
                    If grandTotals2(row2) <> 0 Then
                        outRow = outRow + 1
                        SecondaryView.SetFormattedCell(outRow, 4, "Grand Total Paid")
                        SecondaryView(outRow, 3) = CDbl(FormHelpers.FormatValue(runningTotal, "#,##0.00"))
                    End If

                Next

                SecondaryView.ActiveWorksheet.Cells(4, 0, outRow, 0).HorizontalAlignment = HAlign.Left

                SecondaryView.ActiveWorksheet.Cells(7, 1, outRow, 1).HorizontalAlignment = HAlign.Center
                SecondaryView.ActiveWorksheet.Cells(7, 2, outRow, 2).HorizontalAlignment = HAlign.Right
                SecondaryView.ActiveWorksheet.Cells(4, 0, outRow, 0).VerticalAlignment = VAlign.Bottom
                SecondaryView.ActiveWorksheet.Cells(7, 1, outRow, 4).VerticalAlignment = VAlign.Bottom
                SecondaryView.SelectRange(8, 3, outRow + 1, 3)

                SecondaryView.SetFontName("Times New Roman")
                SecondaryView.ColumnLimit = 15
                SecondaryView.RowLimit(CInt(lastRow + 10))

                If SecondaryView.RowLimit() < 30 Then
                    SecondaryView.RowLimit(30)
                End If

                SecondaryView.ActiveWorksheet.Cells(1, 1, SecondaryView.RowLimit(), 1).EntireColumn.NumberFormat = StringTable.GetString(1771172251)
                SecondaryView.ActivateCell(8, 2)

                For scanRow = 1 To 10

                    If scanRow >= SecondaryView.RowLimit() Then
                        Exit For
                    End If

                    If InStr(1, UCase(SecondaryView.GetCellValueText(scanRow, 1)), StringTable.GetString(1771136278)) > 0 Then
                        Exit For
                    End If

                Next

                SecondaryView.ShowHeadings = True
                SecondaryView.PrintRepeatRows(1100)

                SecondaryView.FormulaBarVisible = True

                If SecondaryView.ActiveSheetIndex = 0 Then
                    SecondaryView.ActiveSheetIndex = 1
                End If

                For monthIndex = 1 To SecondaryView.PageNumber

                    If SecondaryView.ActiveSheetIndex = monthIndex Then
                        SecondaryView.NoOpHiddenSetting(monthIndex, True)
                    Else
                        SecondaryView.NoOpHiddenSetting(monthIndex, False)
                    End If

                Next

                ' calcSet was taken from PrimaryView.ActiveWorkbookSet and is not read again from
                ' SecondaryView here.
                calcSet.Calculation = SpreadsheetGear.Calculation.Automatic
                SecondaryView.SelectRange(8, 2, 8, 2)
                GetInstance().SecondaryView.WorkbookModified(False)

                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))

                PrintLine(ReportBuilder.LogFileNumber, """" + "agr tab in " + secondFile + ", for " + CStr(ReportBuilder.ReportMode))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771171357))
                ' LoadRestrictions fills ReportBuilder.Restrictions and RestrictionCount, which
                ' the loop below copies into RestrictionsView under a header row.
                ReportBuilder.LoadRestrictions()
                Dim restrictionIndex As Integer
                Dim restrictionRow As Integer = 2

                ' RestrictionsView is given two pages, and its sheet at index 2 is made active and
                ' renamed; that sheet is the one read through ActiveWorksheet when restrictions
                ' are attached.
                RestrictionsView.PageNumber = 2
                RestrictionsView.ActiveSheetIndex = 2

                RestrictionsView.ActiveSheet.Name = "Short Payment Restrictions"
                RestrictionsView.SetFormattedCell(1, 1, "Order Number")
                RestrictionsView.SetFormattedCell(1, 2, "OurRef")
                RestrictionsView.SetFormattedCell(1, 3, "Date created")
                RestrictionsView.SetFormattedCell(1, 4, "Actioned Date")
                RestrictionsView.SetFormattedCell(1, 5, "Invoice income")
                RestrictionsView.SetFormattedCell(1, 6, "Return / Goodwill")
                RestrictionsView.SetFormattedCell(1, 8, "Cost of Order")
                RestrictionsView.GetCellText(2, 2700)

                ' Restriction k is written to sheet row k + 1 from Restrictions(k, ...), since
                ' restrictionRow - 1 always equals restrictionIndex. Source fields 1, 2, 6, 4 and
                ' 7 go to columns 1, 2, 3, 4 and 9, so Restrictions(1, 6) lands in row 2, column
                ' 3. With RestrictionCount 0, only the header row is written.
                For restrictionIndex = 1 To ReportBuilder.RestrictionCount

                    RestrictionsView.SetFormattedCell(restrictionRow, 1, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 1)))
                    RestrictionsView.SetFormattedCell(restrictionRow, 2, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 2)))
                    RestrictionsView.SetFormattedCell(restrictionRow, 3, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 6)))
                    RestrictionsView.SetFormattedCell(restrictionRow, 4, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 4)))
                    RestrictionsView.SetFormattedCell(restrictionRow, 9, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 7)))

                    ' Field 5 is copied to column 5 unless it contains "Lessor Goods Returned", in
                    ' which case column 5 shows "Credit Invoice".
                    If InStr(1, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 5)), "Lessor Goods Returned") = 0 Then
                        RestrictionsView.SetFormattedCell(restrictionRow, 5, CStr(ReportBuilder.Restrictions(restrictionRow - 1, 5)))
                    Else
                        RestrictionsView.SetFormattedCell(restrictionRow, 5, "Credit Invoice")
                    End If

                    restrictionRow = restrictionRow + 1
                Next

                ProgressIndicator.Value = 40

                PrintLine(ReportBuilder.LogFileNumber, """" + "Short Payment Restrictions tab" + """")
                PrintLine(ReportBuilder.LogFileNumber, """" + "Short Payment Restrictions tab" + """")
                PrintLine(ReportBuilder.LogFileNumber, """" + "Started Short Payment Restrictions tab" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
                PrintLine(ReportBuilder.LogFileNumber, """" + "Short Payment Restrictions tab" + """")
                PrintLine(ReportBuilder.LogFileNumber, """" + "Short Payment Restrictions tab" + """")
                ' ExportRow is the next free ExportView row; starting at 1 means the export sheet
                ' has no header row.
                ReportBuilder.ExportRow = 1

                ' Copies each daybook control-sheet row from 8 down with a non-empty column 1 into
                ' ExportView. Supplier subtotal and grand total lines have an empty column 1, so
                ' only entry rows are exported. The loop counter is the ReportBuilder.SummaryRow
                ' field.
                For ReportBuilder.SummaryRow = 8 To PrimaryView.ActiveWorksheet.UsedRange.RowCount

                    If PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 1) = System.String.Empty Then
                    Else
                        StatusLabel.Text = "Enrolling summary data for account " + PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 1) + StringTable.GetString(1771281338) + CStr(ReportBuilder.SummaryRow) : System.Windows.Forms.Application.DoEvents()
                        ' ExportView columns filled here: 1 reference, 2 account, 19 daybook
                        ' gross, 3 paid amount or status letter, 4 code, 5 account name, 15
                        ' account, 16 match key and 18 link text.
                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 1, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 1))
                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 2, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 2))
                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 19, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 7))

                        ' A status letter is copied as text; a numeric amount is re-formatted with
                        ' a string-table format and stored as a Double.
                        If IsNumeric(PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 3)) = False Then
                            ExportView.SetFormattedCell(ReportBuilder.ExportRow, 3, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 3))
                        Else
                            ExportView(ReportBuilder.ExportRow, 3) = CDbl(FormHelpers.FormatValue(PrimaryView(ReportBuilder.SummaryRow, 3), StringTable.GetString(1771068389)))
                        End If

                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 4, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 4))
                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 5, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 5))
                        ExportView.SetFormattedCell(ReportBuilder.ExportRow, 15, PrimaryView.GetCellValueText(ReportBuilder.SummaryRow, 2))

                        ' Column 16 rebuilds the same key as control-sheet column 6. Column 18 is
                        ' "LINK " plus a one-character account, or the bare account otherwise;
                        ' account 7 gives "LINK 7".
                        If Len(ExportView.GetCellValueText(ReportBuilder.ExportRow, 2)) = 1 Then
                            ExportView.SetFormattedCell(ReportBuilder.ExportRow, 16, ExportView.GetCellValueText(ReportBuilder.ExportRow, 1) + " " + ExportView.GetCellValueText(ReportBuilder.ExportRow, 2))
                            ExportView.SetFormattedCell(ReportBuilder.ExportRow, 18, "LINK " + ExportView.GetCellValueText(ReportBuilder.ExportRow, 2))
                        Else
                            ExportView.SetFormattedCell(ReportBuilder.ExportRow, 16, ExportView.GetCellValueText(ReportBuilder.ExportRow, 1) + StringTable.GetString(1771161778) + ExportView.GetCellValueText(ReportBuilder.ExportRow, 2))
                            ExportView.SetFormattedCell(ReportBuilder.ExportRow, 18, ExportView.GetCellValueText(ReportBuilder.ExportRow, 2))
                        End If

                        ' After the loop, ExportRow is one past the last filled row: five exported
                        ' entries leave it at 6.
                        ReportBuilder.ExportRow = ReportBuilder.ExportRow + 1
                    End If

                Next

                ProgressIndicator.Value = 50

                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771281294))

                PrintLine(ReportBuilder.LogFileNumber, """" + "Started extractions tab" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771281294))

                ' notFound records whether the current breach row matched any export row, and is
                ' reset to 1 after each one. appendRow is where unmatched breach rows are added.
                Dim notFound As Integer = 1
                Dim appendRow As Integer = 0
                Dim lastExportRow As Integer = 0
                ' prefixes and prefixRows have slots 0 to 15 and use 1 to 15. prefixRows(k) holds
                ' the first sorted row whose column 1 starts with prefix k, with 0 meaning none
                ' was seen. This lets the matching loops start at the first row of a prefix block
                ' instead of at row 1.
                Dim prefixes As String() = New String(15) {}
                Dim prefixRows As Integer() = New Integer(15) {}
                PrintLine(ReportBuilder.LogFileNumber, """" + "Started errors tab" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771281294))

                ' Sorting by the first column puts rows with the same leading characters next to
                ' each other, so the first-row positions stored in prefixRows mark the start of
                ' each block.
                SortRowsKeyingOnColumn0(ExportView)
                lastExportRow = ReportBuilder.ExportRow

                For ReportBuilder.ExportRow = 1 To lastExportRow

                    ' Each test compares the first two characters of column 1 with a fixed prefix
                    ' and stores the row only the first time, since later rows with that prefix
                    ' follow it in sorted order.
                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "80" Then
                        prefixes(1) = "80"

                        If prefixRows(1) = 0 Then
                            prefixRows(1) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "69" Then
                        prefixes(2) = "69"

                        If prefixRows(2) = 0 Then
                            prefixRows(2) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "xx" Then
                        prefixes(3) = "xx"

                        If prefixRows(3) = 0 Then
                            prefixRows(3) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "ub" Then
                        prefixes(4) = "ub"

                        If prefixRows(4) = 0 Then
                            prefixRows(4) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "xy" Then
                        prefixes(5) = "xy"

                        If prefixRows(5) = 0 Then
                            prefixRows(5) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "ouy" Then
                        prefixes(1) = "ouy"

                        If prefixRows(6) = 0 Then
                            prefixRows(6) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "pto" Then
                        prefixes(7) = "pto"

                        If prefixRows(7) = 0 Then
                            prefixRows(7) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "after" Then
                        prefixes(8) = "after"

                        If prefixRows(8) = 0 Then
                            prefixRows(8) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "z4" Then
                        prefixes(9) = "z4"

                        If prefixRows(9) = 0 Then
                            prefixRows(9) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "zx" Then
                        prefixes(10) = "zx"

                        If prefixRows(10) = 0 Then
                            prefixRows(10) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "=" Then
                        prefixes(11) = "="

                        If prefixRows(11) = 0 Then
                            prefixRows(11) = ReportBuilder.ExportRow
                        End If

                    End If

                    ' This prefix comes from the string table rather than from a literal.
                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = StringTable.GetString(1771152618) Then
                        prefixes(12) = StringTable.GetString(1771152618)

                        If prefixRows(12) = 0 Then
                            prefixRows(12) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "az" Then
                        prefixes(13) = "az"

                        If prefixRows(13) = 0 Then
                            prefixRows(13) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "b=" Then
                        prefixes(14) = "b="

                        If prefixRows(14) = 0 Then
                            prefixRows(14) = ReportBuilder.ExportRow
                        End If

                    End If

                    If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(ReportBuilder.ExportRow, 1), 2) = "ab" Then
                        prefixes(15) = "ab"

                        If prefixRows(15) = 0 Then
                            prefixRows(15) = ReportBuilder.ExportRow
                        End If

                    End If

                Next

                ExportView.SetSheetName(1, StringTable.GetString(1771279574))
                ' When the For loop finishes, ExportRow is one past its limit. With five exported
                ' rows the limit was 6, so ExportRow is 7, lastExportRow becomes 7 and appendRow
                ' 8. Appended breach rows therefore start below two empty rows, which the later
                ' loops pass over through their empty-column-1 tests.
                lastExportRow = ReportBuilder.ExportRow
                appendRow = ReportBuilder.ExportRow + 1
                Dim startRow As Integer

                ' Matches each breach control-sheet row from 8 down against ExportView by key; the
                ' loop counter is ReportBuilder.SourceRow.
                For ReportBuilder.SourceRow = 8 To SecondaryView.ActiveWorksheet.UsedRange.RowCount

                    ' startRow is the first export row of the breach row's prefix block, or 1 when
                    ' the prefix is not one of those listed.
                    If Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "80" Then
                        startRow = prefixRows(1)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "69" Then
                        startRow = prefixRows(2)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "xx" Then
                        startRow = prefixRows(3)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "ub" Then
                        startRow = prefixRows(4)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "xy" Then
                        startRow = prefixRows(5)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "ouy" Then
                        startRow = prefixRows(6)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "pto" Then
                        startRow = prefixRows(7)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "after" Then
                        startRow = prefixRows(8)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "z4" Then
                        startRow = prefixRows(9)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "zx" Then
                        startRow = prefixRows(10)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "=" Then
                        startRow = prefixRows(11)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = StringTable.GetString(1771152618) Then
                        startRow = prefixRows(12)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "az" Then
                        startRow = prefixRows(13)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "b=" Then
                        startRow = prefixRows(14)
                    ElseIf Microsoft.VisualBasic.Left(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1), 2) = "ab" Then
                        startRow = prefixRows(15)
                    Else
                        startRow = 1
                    End If

                    If SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1) = System.String.Empty Then

                    Else
                        ' A listed prefix with no export rows leaves prefixRows at 0, so the
                        ' search starts at row 1 instead.
                        If startRow = 0 Then
                            startRow = 1
                        End If

                        ' The search walks export rows from startRow to lastExportRow and stops at
                        ' the first whose key in column 16 sorts after the breach key in column 6.
                        ' The early stop assumes keys ascend from startRow onward. Every equal key
                        ' is updated, not only the first.
                        For ReportBuilder.ExportRow = startRow To lastExportRow
                            StatusLabel.Text = "Enrolling summary data for account " + SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1) + StringTable.GetString(1771281338) + CStr(ReportBuilder.SourceRow) : System.Windows.Forms.Application.DoEvents()

                            If ExportView.GetCellValueText(ReportBuilder.ExportRow, 16) > SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 6) Then
                                Exit For
                            ElseIf SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 6) = ExportView.GetCellValueText(ReportBuilder.ExportRow, 16) Then
                                ' A matched export row gets the breach gross in column 20, the
                                ' breach code in column 4, the breach account in columns 12 and
                                ' 15, the breach amount or status letter in column 13, and the
                                ' breach name in column 14. Column 15 is then overwritten with the
                                ' account re-formatted as a number.
                                ExportView.SetFormattedCell(ReportBuilder.ExportRow, 20, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 7))
                                ExportView.SetFormattedCell(ReportBuilder.ExportRow, 4, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 4))
                                ExportView.SetFormattedCell(ReportBuilder.ExportRow, 12, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 2))
                                ExportView.SetFormattedCell(ReportBuilder.ExportRow, 15, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 2))

                                If IsNumeric(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 3)) = False Then
                                    ExportView.SetFormattedCell(ReportBuilder.ExportRow, 13, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 3))
                                Else
                                    ExportView(ReportBuilder.ExportRow, 13) = CDbl(FormHelpers.FormatValue(SecondaryView(ReportBuilder.SourceRow, 3), StringTable.GetString(1771068389)))
                                End If

                                ExportView.SetFormattedCell(ReportBuilder.ExportRow, 14, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 5))
                                ExportView(ReportBuilder.ExportRow, 15) = CDbl(FormHelpers.FormatValue(SecondaryView(ReportBuilder.SourceRow, 2), StringTable.GetString(1771068389)))
                                notFound = 0
                            End If

                        Next

                        ' An unmatched breach row is appended at appendRow with the same fields,
                        ' except that column 12 uses a different string-table format. The key and
                        ' link columns are rebuilt from the numeric column 15, so the appended row
                        ' can be sorted and grouped like the others.
                        If notFound = 1 Then
                            ExportView.SetFormattedCell(appendRow, 1, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 1))
                            ExportView.SetFormattedCell(appendRow, 4, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 4))
                            ExportView.SetFormattedCell(appendRow, 20, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 7))
                            ExportView(appendRow, 12) = CDbl(FormHelpers.FormatValue(SecondaryView(ReportBuilder.SourceRow, 2), StringTable.GetString(1771279785)))

                            If IsNumeric(SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 3)) = False Then
                                ExportView.SetFormattedCell(appendRow, 13, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 3))
                            Else
                                ExportView(appendRow, 13) = CDbl(FormHelpers.FormatValue(SecondaryView(ReportBuilder.SourceRow, 3), StringTable.GetString(1771068389)))
                            End If

                            ExportView.SetFormattedCell(appendRow, 14, SecondaryView.GetCellValueText(ReportBuilder.SourceRow, 5))
                            ExportView(appendRow, 15) = CDbl(FormHelpers.FormatValue(SecondaryView(ReportBuilder.SourceRow, 2), StringTable.GetString(1771068389)))

                            If Len(ExportView.GetCellValueText(appendRow, 15)) = 1 Then
                                ExportView.SetFormattedCell(appendRow, 16, ExportView.GetCellValueText(appendRow, 1) + " " + ExportView.GetCellValueText(appendRow, 15))
                                ExportView.SetFormattedCell(appendRow, 18, "LINK " + ExportView.GetCellValueText(appendRow, 15))
                            Else
                                ExportView.SetFormattedCell(appendRow, 16, ExportView.GetCellValueText(appendRow, 1) + StringTable.GetString(1771161778) + ExportView.GetCellValueText(appendRow, 15))
                                ExportView.SetFormattedCell(appendRow, 18, ExportView.GetCellValueText(appendRow, 15))
                            End If

                            appendRow = appendRow + 1
                        End If

                        ' notFound returns to 1, so the next breach row starts out unmatched.
                        notFound = 1
                    End If
                Next

                ProgressIndicator.Value = 60

                PrintLine(ReportBuilder.LogFileNumber, """" + "attached payment control" + """")
                PrintLine(ReportBuilder.LogFileNumber, """" + "Started attaching PCROS" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
                PrintLine(ReportBuilder.LogFileNumber, """" + "attached payment control" + """")

                Dim prefixIndex As Integer
                Dim exportIndex As Integer = 0
                Dim matchStart As Integer

                ' When the first export row's column 1 begins with "5", restriction data is not
                ' attached and the progress bar skips 80; the report below is still built.
                If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(1, 1), 1) = "5" Then
                Else

                    ' prefixRows is reused for the restrictions sheet, so it is zeroed first.
                    For prefixIndex = 1 To 15
                        prefixRows(prefixIndex) = 0
                    Next

                    ' The same first-row prefix scan runs over the restrictions sheet, from row 1
                    ' (its header) to the end of its used range, with ReportBuilder.RestrictionRow
                    ' as the counter.
                    For ReportBuilder.RestrictionRow = 1 To RestrictionsView.ActiveWorksheet.UsedRange.RowCount

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "80" Then
                            prefixes(1) = "80"

                            If prefixRows(1) = 0 Then
                                prefixRows(1) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "69" Then
                            prefixes(2) = "69"

                            If prefixRows(2) = 0 Then
                                prefixRows(2) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "xx" Then
                            prefixes(3) = "xx"

                            If prefixRows(3) = 0 Then
                                prefixRows(3) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "ub" Then
                            prefixes(4) = "ub"

                            If prefixRows(4) = 0 Then
                                prefixRows(4) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "xy" Then
                            prefixes(5) = "xy"

                            If prefixRows(5) = 0 Then
                                prefixRows(5) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "ouy" Then
                            prefixes(1) = "ouy"

                            If prefixRows(6) = 0 Then
                                prefixRows(6) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "pto" Then
                            prefixes(7) = "pto"

                            If prefixRows(7) = 0 Then
                                prefixRows(7) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "after" Then
                            prefixes(8) = "after"

                            If prefixRows(8) = 0 Then
                                prefixRows(8) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "z4" Then
                            prefixes(9) = "z4"

                            If prefixRows(9) = 0 Then
                                prefixRows(9) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "zx" Then
                            prefixes(10) = "zx"

                            If prefixRows(10) = 0 Then
                                prefixRows(10) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "=" Then
                            prefixes(11) = "="

                            If prefixRows(11) = 0 Then
                                prefixRows(11) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = StringTable.GetString(1771152618) Then
                            prefixes(12) = StringTable.GetString(1771152618)

                            If prefixRows(12) = 0 Then
                                prefixRows(12) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "az" Then
                            prefixes(13) = "az"

                            If prefixRows(13) = 0 Then
                                prefixRows(13) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "b=" Then
                            prefixes(14) = "b="

                            If prefixRows(14) = 0 Then
                                prefixRows(14) = ReportBuilder.RestrictionRow
                            End If

                        End If

                        If Microsoft.VisualBasic.Left(RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1), 2) = "ab" Then
                            prefixes(15) = "ab"

                            If prefixRows(15) = 0 Then
                                prefixRows(15) = ReportBuilder.RestrictionRow
                            End If

                        End If

                    Next

                    ' Before each sort, ExportRow is set to one past the last filled row; here
                    ' that is appendRow, the row after the last appended breach row. Sorting again
                    ' places the appended rows among the exported ones by column 1.
                    ReportBuilder.ExportRow = appendRow
                    SortRowsKeyingOnColumn0(ExportView)

                    ' For each non-empty export row, the restriction rows of the same prefix block
                    ' are scanned; a prefix not in the list starts at row 2, just below the
                    ' restrictions header.
                    For exportIndex = 1 To ReportBuilder.ExportRow
                        If ExportView.GetCellValueText(exportIndex, 1) = System.String.Empty Then

                        Else
                            If Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "80" Then
                                matchStart = prefixRows(1)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "69" Then
                                matchStart = prefixRows(2)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "xx" Then
                                matchStart = prefixRows(3)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "ub" Then
                                matchStart = prefixRows(4)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "xy" Then
                                matchStart = prefixRows(5)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "ouy" Then
                                matchStart = prefixRows(6)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "pto" Then
                                matchStart = prefixRows(7)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "after" Then
                                matchStart = prefixRows(8)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "z4" Then
                                matchStart = prefixRows(9)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "zx" Then
                                matchStart = prefixRows(10)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "=" Then
                                matchStart = prefixRows(11)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = StringTable.GetString(1771152618) Then
                                matchStart = prefixRows(12)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "az" Then
                                matchStart = prefixRows(13)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "b=" Then
                                matchStart = prefixRows(14)
                            ElseIf Microsoft.VisualBasic.Left(ExportView.GetCellValueText(exportIndex, 1), 2) = "ab" Then
                                matchStart = prefixRows(15)
                            Else
                                matchStart = 2
                            End If

                            ' The scan stops once a restriction's column 1 sorts after the export
                            ' row's column 1, which assumes restriction rows ascend within the
                            ' block. Every equal row is applied, so a later duplicate overwrites
                            ' an earlier one.
                            For ReportBuilder.RestrictionRow = matchStart To RestrictionsView.ActiveWorksheet.UsedRange.RowCount

                                If RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1) > ExportView.GetCellValueText(exportIndex, 1) Then
                                    Exit For
                                End If

                                StatusLabel.Text = "Enrolling summary data for account " + ExportView.GetCellValueText(exportIndex, 1) + StringTable.GetString(1771281338) + CStr(exportIndex) : System.Windows.Forms.Application.DoEvents()

                                ' Restriction columns 3, 4, 5, 9 and 2 carry fields 6, 4, 5 (or
                                ' "Credit Invoice"), 7 and 2 of ReportBuilder.Restrictions, and go
                                ' to export columns 6, 7, 8, 10 and 17; restriction column 6 goes
                                ' to export column 9.
                                If ExportView.GetCellValueText(exportIndex, 1) = RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 1) Then
                                    ExportView.SetFormattedCell(exportIndex, 6, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 3))
                                    ExportView.SetFormattedCell(exportIndex, 7, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 4))
                                    ExportView.SetFormattedCell(exportIndex, 8, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 5))
                                    ExportView.SetFormattedCell(exportIndex, 9, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 6))
                                    ExportView.SetFormattedCell(exportIndex, 10, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 9))
                                    ExportView.SetFormattedCell(exportIndex, 17, RestrictionsView.GetCellValueText(ReportBuilder.RestrictionRow, 2))
                                End If

                            Next

                        End If

                    Next

                    ProgressIndicator.Value = 80

                    PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771279696))
                    PrintLine(ReportBuilder.LogFileNumber, """" + "Ended attaching FILE" + ReportBuilder.ReportName + "CASHBOOK:" + ReportBuilder.MachineName + "at " + CStr(Now))
                    PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771279696))
                End If

                ' The final sort uses the column-17 helper, with ExportRow again holding
                ' appendRow. The report groups rows by comparing column 15 of neighbouring rows,
                ' so rows of one group must be adjacent after this sort.
                ReportBuilder.ExportRow = appendRow
                SortRowsKeyingOnColumn17(ExportView)
                Dim rowsPerPage As Integer = 0
                ' orderAmount and orderNet are per-group sums reset at each group footer;
                ' totalAmount and totalNet cover the whole report.
                Dim orderAmount As Double = 0.0
                Dim orderNet As Double = 0.0
                Dim totalAmount As Double = 0.0
                Dim totalNet As Double = 0.0
                Dim reportRow As Integer = 0
                MainView.GetCellText(1, 2500)
                MainView.GetCellText(2, 14000)
                MainView.GetCellText(3, 1300)
                MainView.GetCellText(4, 2800)
                MainView.GetCellText(5, 1300)
                MainView.GetCellText(6, 2800)
                MainView.GetCellText(7, 2600)
                MainView.GetCellText(8, 0)
                MainView.GetCellText(9, 0)
                MainView.GetCellText(10, 2500)
                MainView.GetCellText(11, 0)
                MainView.GetCellText(12, 3000)
                MainView.GetCellText(13, 0)
                rowsPerPage = 60
                MainView.TopMargin = 0.3
                MainView.LeftMargin = 0.2 : MainView.RightMargin = 0.2
                MainView.UnsupportedFactor(0.3)

                MainView.ActiveWorksheet.PageSetup.BottomMargin = 20
                MainView.ActiveWorksheet.PageSetup.FooterMargin = 10 : MainView.FrozenRows = 5
                ' Rows 1 to 6 repeat on every printed page, and the footer carries fixed text and
                ' ReportBuilder.ReportName.
                MainView.ActiveWorksheet.PageSetup.PrintTitleRows = "$1:$6" : MainView.CenterFooter = "RESTRICTIONS" : MainView.ActiveWorksheet.PageSetup.LeftFooter = ReportBuilder.ReportName
                ' The third argument is CInt(appendRow / rowsPerPage): appendRow 130 gives 2. VB
                ' rounds halves to even, so 150 gives 2 and 210 gives 4.
                MainView.SetFitToPages(400, True, CInt(appendRow / rowsPerPage), 1) : MainView.PrintGridlines = True : MainView.SetPrintReady(True)
                MainView.LandscapeOrientation = False : MainView.ActiveWorksheet.PageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter : MainView.ActiveWorksheet.PageSetup.CenterHorizontally = True
                ' The extents come from the daybook's remaining sheet, primarySheets(0), which
                ' holds the control sheet.
                MainView.ActiveWorksheet.Cells(0, 0, primarySheets(0).UsedRange.RowCount - 1, primarySheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = VAlign.Bottom
                MainView.SelectRange(1, 1, primarySheets(0).UsedRange.RowCount, primarySheets(0).UsedRange.ColumnCount)
                MainView.SetFontName("Tahoma")
                ' Header block: a title in row 1, the two source paths in rows 2 and 3, column
                ' headings in row 5, and a summary and legend block in column 13 from row 5 down,
                ' which includes the text of both tolerance boxes.
                MainView.SetFontSize(11) : MainView.SelectRange(1, 3, 1, 3) : MainView.SetFontBold(True) : MainView.SetFormattedCell(1, 3, "LIFO PROCEDURES")
                MainView.SetFormattedCell(2, 1, "CASHBOOK WAS GET FROM : " + firstFile) : MainView.SetFormattedCell(3, 1, "WACCWIPS WAS BROUGHT FROM : " + secondFile) : MainView.SetFormattedCell(5, 1, "Error Message")
                MainView.SetFormattedCell(5, 2, "Order / Link Number") : MainView.SetFormattedCell(5, 3, "Amount") : MainView.SetFormattedCell(5, 4, "Supplier") : MainView.SetFormattedCell(5, 5, "LIFO Level")
                MainView.SetFormattedCell(5, 6, "Product Code") : MainView.SetFormattedCell(5, 7, "Net Price") : MainView.SetFormattedCell(5, 8, "Gross Price") : MainView.SetFormattedCell(5, 9, "Quantity")
                MainView.SetFormattedCell(5, 10, "Total Net") : MainView.SetFormattedCell(5, 11, "Success") : MainView.SetFormattedCell(5, 12, "Success") : MainView.SelectRange(5, 13, 5, 13)
                MainView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0) : MainView.SetFontBold(True) : MainView.SetUnderline(True)
                MainView.SetFormattedCell(5, 13, StringTable.GetString(1771280244))
                MainView.SetFormattedCell(6, 13, "Total NOT Reconciled in Tolerance " + ScaleTextBox.Text)
                MainView.SetFormattedCell(7, 13, "Total Suppliers " + LimitTextBox.Text) : MainView.SelectRange(9, 13, 9, 13) : MainView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
                MainView.SetFontBold(True) : MainView.SetFormattedCell(9, 13, "LEGEND")
                ' ColorCell and StyleCellBorder are passed zero-based positions: (10, 12) is the
                ' same cell as one-based (11, 13), so each swatch colours the cell holding its own
                ' legend text. The same offset of one appears as reportRow - 1 and column minus
                ' one in the row loop below.
                ColorCell(MainView, 10, 12, SpreadsheetGear.Colors.LightYellow) : StyleCellBorder(MainView, 10, 12, SpreadsheetGear.Colors.Bisque) : MainView.SetFormattedCell(11, 13, "Supplier Code entered in Supplier but NOT IN Completed Costs on WACCWIPS")
                StyleCellBorder(MainView, 11, 12, SpreadsheetGear.Colors.Blue) : MainView.SetFormattedCell(12, 13, "Invoice amount not in Total Net")
                StyleCellBorder(MainView, 12, 12, SpreadsheetGear.Colors.Tomato) : MainView.SetFormattedCell(13, 13, "WACCWIPS and CASHBOOK Not Reconciled") : StyleCellBorder(MainView, 13, 12, SpreadsheetGear.Colors.DarkTurquoise)
                MainView.SetFormattedCell(14, 13, "OrderLinkNumber from previous NOT IN CASHBOOK?")
                MainView.SelectRange(5, 1, 5, 12) : MainView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0) : MainView.SetFontBold(True)
                ' The first group's heading is taken from export row 1, using its account and
                ' name.
                MainView.SetFormattedCell(6, 2, StringTable.GetString(1771278410) + ExportView.GetCellValueText(1, 2) + StringTable.GetString(1771171357) + ExportView.GetCellValueText(1, 5))
                ' reportRow is the MainView row being written. It runs ahead of the loop counter
                ' whenever a group footer and heading are inserted.
                reportRow = 7

                ' The counter ReportBuilder.ReportRow runs from 7 to appendRow + 5, and export row
                ' ReportRow - 6 is read, so export rows 1 to appendRow - 1 are visited. Empty rows
                ' are skipped without moving reportRow.
                For ReportBuilder.ReportRow = 7 To appendRow + 5
                    If ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 1) = String.Empty Then
                        Continue For
                    End If
                    StatusLabel.Text = "Retrieving summary data on " + ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 1) + StringTable.GetString(1771281338) + CStr(ReportBuilder.ReportRow) : System.Windows.Forms.Application.DoEvents()
                    MainView.SelectRange(reportRow, 3, reportRow, 7)
                    MainView.ApplyAlignment(HAlign.Right, False, VAlign.Bottom, 0)
                    MainView.SelectRange(reportRow, 8, reportRow, 8) : MainView.ApplyAlignment(HAlign.Right, False, VAlign.Bottom, 0)
                    ' Any export reference starting with "5" changes the column 1 heading to
                    ' "ERROR".
                    If Mid(ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 1), 1, 1) = "5" Then
                        MainView.SetFormattedCell(5, 1, "ERROR")
                    End If
                    MainView.SetFormattedCell(reportRow, 1, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 1))
                    MainView.SetFormattedCell(reportRow, 2, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 4))
                    ' Column 3 shows the account from export column 2 and is left blank when it is
                    ' 0; column 2 holds the code from export column 4.
                    If ExportView(ReportBuilder.ReportRow - 6, 2) = 0 Then
                        MainView.SetFormattedCell(reportRow, 3, "")
                    Else
                        MainView(reportRow, 3) = ExportView(ReportBuilder.ReportRow - 6, 2)
                    End If
                    ' Column 4 is the daybook amount: a status letter stays text, and a number is
                    ' stored with the "Number" format. Its value is added to both the group sum
                    ' orderAmount and the report sum totalAmount.
                    If IsNumeric(ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 3)) = False Then
                        MainView.SetFormattedCell(reportRow, 4, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 3))
                    Else
                        MainView.SelectRange(reportRow, 4, reportRow, 4)
                        MainView.NumberFormat = "Number"
                        MainView(reportRow, 4) = ExportView(ReportBuilder.ReportRow - 6, 3)
                    End If
                    orderAmount = orderAmount + MainView(reportRow, 4) : totalAmount = totalAmount + MainView(reportRow, 4)
                    ' Column 5 ends up holding export column 12, the breach account, in every
                    ' case, because the blank written first is overwritten.
                    If ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 12) = "" Then
                        MainView.SetFormattedCell(reportRow, 5, "")
                    End If
                    MainView.SetFormattedCell(reportRow, 5, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 12))
                    ' Column 6 is the breach amount from export column 13; it is handled like
                    ' column 4 and added to orderNet and totalNet.
                    If IsNumeric(ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 13)) = False Then
                        MainView.SetFormattedCell(reportRow, 6, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 13))
                    Else
                        MainView.SelectRange(reportRow, 6, reportRow, 6) : MainView.NumberFormat = "Number"
                        MainView(reportRow, 6) = ExportView(ReportBuilder.ReportRow - 6, 13)
                    End If
                    orderNet = orderNet + MainView(reportRow, 6) : totalNet = totalNet + MainView(reportRow, 6)
                    ' Column 7 is amount minus net: 110 and 100 give 10.
                    MainView.SelectRange(reportRow, 7, reportRow, 7) : MainView.NumberFormat = "Number" : MainView(reportRow, 7) = MainView(reportRow, 4) - MainView(reportRow, 6)
                    MainView.SelectRange(reportRow, 8, reportRow, 9) : MainView.NumberFormat = "General"
                    ' Columns 8 and 9 show the daybook gross (export column 19) and the breach
                    ' gross (export column 20), each only when positive and otherwise blank.
                    If ExportView(ReportBuilder.ReportRow - 6, 19) > 0 Then
                        MainView(reportRow, 8) = ExportView(ReportBuilder.ReportRow - 6, 19)
                    Else
                        MainView.SetFormattedCell(reportRow, 8, "")
                    End If
                    If ExportView(ReportBuilder.ReportRow - 6, 20) > 0 Then
                        MainView(reportRow, 9) = ExportView(ReportBuilder.ReportRow - 6, 20)
                    Else
                        MainView.SetFormattedCell(reportRow, 9, "")
                    End If
                    MainView.SelectRange(reportRow, 10, reportRow, 10) : MainView.NumberFormat = "Percent"
                    ' Column 10 is the difference as a share of the net, shown as a percentage: 10
                    ' over 100 gives 10%. It is set only when both export amounts are positive and
                    ' both the difference and the net are non-zero, so the division never uses a
                    ' zero net.
                    If ExportView(ReportBuilder.ReportRow - 6, 3) > 0 And ExportView(ReportBuilder.ReportRow - 6, 13) > 0 Then
                        If MainView(reportRow, 7) <> 0 And MainView(reportRow, 6) <> 0 Then
                            MainView(reportRow, 10) = MainView(reportRow, 7) / MainView(reportRow, 6)
                        End If
                    End If
                    ' Gross figures that are both positive and differ by more than 0.25 in either
                    ' direction get a turquoise border on zero-based column 9. For example, 100.00
                    ' against 100.30 is flagged, but 100.00 against 100.20 is not.
                    If MainView(reportRow, 9) > 0 And MainView(reportRow, 8) > 0 Then
                        If MainView(reportRow, 9) - MainView(reportRow, 8) > 0.25 Or MainView(reportRow, 9) - MainView(reportRow, 8) < -0.25 Then
                            StyleCellBorder(MainView, reportRow - 1, 9, SpreadsheetGear.Colors.DarkTurquoise)
                        End If
                    End If
                    MainView.ActiveWorksheet.Cells(reportRow - 1, 10, reportRow - 1, 10).HorizontalAlignment = HAlign.Right
                    ' Column 11 gets export column 10, which comes from restriction field 7.
                    ' Column 12 joins export columns 6 and 8 with a string-table separator when
                    ' column 6 is filled.
                    MainView.SetFormattedCell(reportRow, 11, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 10))
                    If ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 6) <> "" Then
                        MainView.SetFormattedCell(reportRow, 12, ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 6) + StringTable.GetString(1771161778) + ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 8))
                    End If
                    ' A zero amount or zero net gets a yellow fill and bisque border on that cell,
                    ' matching the first legend entry.
                    If MainView(reportRow, 4) = 0 Then
                        ColorCell(MainView, reportRow - 1, 3, SpreadsheetGear.Colors.LightYellow)
                        StyleCellBorder(MainView, reportRow - 1, 3, SpreadsheetGear.Colors.Bisque)
                    End If
                    If MainView(reportRow, 6) = 0 Then
                        ColorCell(MainView, reportRow - 1, 5, SpreadsheetGear.Colors.LightYellow)
                        StyleCellBorder(MainView, reportRow - 1, 5, SpreadsheetGear.Colors.Bisque)
                    End If
                    ' Two consecutive rows with the same column 12 value, other than 0, get red
                    ' borders on columns 1 and 8 of both rows.
                    If MainView(reportRow, 12) = MainView(reportRow - 1, 12) And MainView(reportRow, 12) <> 0 Then
                        StyleCellBorder(MainView, reportRow - 1, 0, SpreadsheetGear.Colors.Red)
                        StyleCellBorder(MainView, reportRow - 2, 0, SpreadsheetGear.Colors.Red)
                        StyleCellBorder(MainView, reportRow - 1, 7, SpreadsheetGear.Colors.Red)
                        StyleCellBorder(MainView, reportRow - 2, 7, SpreadsheetGear.Colors.Red)
                    End If
                    ' Tolerance and limit are parsed from the text boxes on every row. The locals
                    ' are re-initialised to 0 on each pass, so text that fails CDbl or CLng leaves
                    ' 0 after the error message.
                    Dim tolerance As Double = 0.0
                    Dim limit As Long = 0
                    tolerance = CDbl(ScaleTextBox.Text)
                    limit = CLng(LimitTextBox.Text)
                    ' A difference beyond the limit in either direction, with both figures
                    ' positive, gets a tomato border on the difference cell. If 1 - amount / net
                    ' also lies outside the tolerance, the border turns blue. With limit 5 and
                    ' tolerance 0.02, amount 90 and net 100 give -10 and then 0.1, so the cell
                    ' ends blue; amount 99 gives -1 and no border.
                    If MainView(reportRow, 4) - MainView(reportRow, 6) > limit Or MainView(reportRow, 4) - MainView(reportRow, 6) < -limit Then
                        If MainView(reportRow, 4) > 0 And MainView(reportRow, 6) > 0 Then
                            StyleCellBorder(MainView, reportRow - 1, 6, SpreadsheetGear.Colors.Tomato)
                            If (1 - MainView(reportRow, 4) / MainView(reportRow, 6)) > tolerance Then
                                StyleCellBorder(MainView, reportRow - 1, 6, SpreadsheetGear.Colors.Blue)
                            End If
                            If (1 - MainView(reportRow, 4) / MainView(reportRow, 6)) < -tolerance Then
                                StyleCellBorder(MainView, reportRow - 1, 6, SpreadsheetGear.Colors.Blue)
                            End If
                        End If
                    End If
                    ' A group ends when the next export row's column 15 differs from this one. The
                    ' footer shows the group's summed amount and net and their difference, and the
                    ' sums then restart at 0.
                    If ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 15) <> ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 15) Then

                        reportRow = reportRow + 1 : MainView.SetFormattedCell(reportRow, 2, "RECONCILED TO ORDER " + CStr(ExportView(ReportBuilder.ReportRow - 6, 15)) + "---" + ExportView.GetCellValueText(ReportBuilder.ReportRow - 6, 5))
                        MainView.SelectRange(reportRow, 6, reportRow, 6) : MainView.NumberFormat = "Number"
                        MainView.SelectRange(reportRow, 4, reportRow, 4) : MainView.NumberFormat = "Number" : MainView(reportRow, 4) = orderAmount
                        orderAmount = 0 : MainView(reportRow, 6) = orderNet : orderNet = 0
                        MainView.SelectRange(reportRow, 7, reportRow, 7) : MainView.NumberFormat = "Number" : MainView(reportRow, 7) = MainView(reportRow, 4) - MainView(reportRow, 6)
                        ' After the footer, one row is left blank and the next group's heading
                        ' goes two rows down; the loop's own increment then puts the next data row
                        ' below that heading. The loop stops when the next export row has no name
                        ' in either column 5 or column 14.
                        reportRow = reportRow + 2
                        If ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 5) = "" And ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 14) = "" Then
                            Exit For
                        End If
                        ' The heading takes the name from column 5, which exported daybook rows
                        ' fill, or from column 14 when column 5 is empty, as in rows appended from
                        ' the breach file.
                        If ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 5) = "" Then
                            MainView.SetFormattedCell(reportRow, 2, StringTable.GetString(1771278410) + CStr(ExportView(ReportBuilder.ReportRow - 5, 15)) + StringTable.GetString(1771171357) + ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 14))
                        Else
                            MainView.SetFormattedCell(reportRow, 2, StringTable.GetString(1771278410) + CStr(ExportView(ReportBuilder.ReportRow - 5, 15)) + StringTable.GetString(1771171357) + ExportView.GetCellValueText(ReportBuilder.ReportRow - 5, 5))
                        End If
                    End If

                    reportRow = reportRow + 1
                Next

                ' The TOTAL row covers every data row: totalAmount, totalNet and their difference.
                MainView.SetFormattedCell(reportRow, 2, "TOTAL")
                MainView.SelectRange(reportRow, 6, reportRow, 6) : MainView.NumberFormat = "Number"
                MainView.SelectRange(reportRow, 4, reportRow, 4) : MainView.NumberFormat = "Number"
                MainView.SelectRange(reportRow, 7, reportRow, 7) : MainView.NumberFormat = "Number"
                MainView(reportRow, 4) = totalAmount : MainView(reportRow, 6) = totalNet
                MainView(reportRow, 7) = MainView(reportRow, 4) - MainView(reportRow, 6)
                reportRow = reportRow + 2
                ' A second copy of the summary and legend goes below the total. Each swatch is
                ' passed as zero-based row reportRow - 1 and column 1, so it lands on the cell of
                ' its own text.
                MainView.SelectRange(reportRow, 2, reportRow, 2) : MainView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0) : MainView.SetFontBold(True) : MainView.SetUnderline(True)
                MainView.SetFormattedCell(reportRow, 2, StringTable.GetString(1771280244))
                reportRow = reportRow + 1
                MainView.SetFormattedCell(reportRow, 2, "Total NOT Reconciled in Tolerance " + ScaleTextBox.Text)
                reportRow = reportRow + 1
                MainView.SetFormattedCell(reportRow, 2, "Total Suppliers " + LimitTextBox.Text)
                reportRow = reportRow + 1
                MainView.SelectRange(reportRow, 2, reportRow, 2) : MainView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0) : MainView.SetFontBold(True) : MainView.SetUnderline(True)
                MainView.SetFormattedCell(reportRow, 2, "LEGEND")
                reportRow = reportRow + 1 : ColorCell(MainView, reportRow - 1, 1, SpreadsheetGear.Colors.LightYellow) : StyleCellBorder(MainView, reportRow - 1, 1, SpreadsheetGear.Colors.Bisque)
                MainView.SetFormattedCell(reportRow, 2, "Supplier Code entered in Supplier but NOT IN Completed Costs on WACCWIPS")
                reportRow = reportRow + 1 : StyleCellBorder(MainView, reportRow - 1, 1, SpreadsheetGear.Colors.Blue)
                MainView.SetFormattedCell(reportRow, 2, "Invoice amount not in Total Net")
                reportRow = reportRow + 1 : StyleCellBorder(MainView, reportRow - 1, 1, SpreadsheetGear.Colors.Tomato)
                MainView.SetFormattedCell(reportRow, 2, "WACCWIPS and CASHBOOK Not Reconciled")
                reportRow = reportRow + 1 : StyleCellBorder(MainView, reportRow - 1, 1, SpreadsheetGear.Colors.DarkTurquoise)
                MainView.SetFormattedCell(reportRow, 2, "OrderLinkNumber from previous NOT IN CASHBOOK?")
                reportRow = reportRow + 1
                ' The next free report row is left in ReportBuilder.ReportRow.
                ReportBuilder.ReportRow = reportRow
                ProgressIndicator.Value = 100
            End If

        End If

        ' Keeps normal completion out of the handler below.
        Exit Sub
' Every runtime error raised after the On Error statement lands here. The error is shown, and
' Resume Next sends execution to the statement after the one that failed, so a failed CDbl, CLng
' or cell read leaves its target at its earlier value (0 for the numeric arrays).
ErrorHandler:
        ' When ConfigFileLoader.ErrorMode is ShowErrors, ReportBuilder.ErrorState is set to 1. If
        ' abortFlag is 1, the default folder and cursor are restored and the method ends with no
        ' message; otherwise PrimaryView is marked unmodified and the cursor becomes the I-beam
        ' before the message.
        If ConfigFileLoader.ErrorMode = ConfigFileLoader.ShowErrors Then
            ReportBuilder.ErrorState = 1
            If abortFlag = 1 Then
                ChDrive(ConfigFileLoader.DefaultFolder)
                ChDir(ConfigFileLoader.DefaultFolder)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If
            PrimaryView.WorkbookModified(False)
            System.Windows.Forms.Cursor.Current = Cursors.IBeam
        End If
        ' The message joins a string-table prefix with ErrorToString(0).
        MessageBox.Show(StringTable.GetString(1771278593) + ErrorToString(0), "", MessageBoxButtons.OK)
        Resume Next
        If ErrorToString(0) = StringTable.GetString(1771066677) Then
            MessageBox.Show(StringTable.GetString(1771066649), "", MessageBoxButtons.OK)
            System.Windows.Forms.Cursor.Current = Cursors.IBeam
        End If
        If ErrorToString(0) = StringTable.GetString(1771067044) Then
            Resume Next
        End If
        If ErrorToString(0) = StringTable.GetString(1771067012) Then
            MessageBox.Show(StringTable.GetString(1771067106), "", MessageBoxButtons.OK)
            Exit Sub
            Resume Next
        End If

    End Sub

End Class
