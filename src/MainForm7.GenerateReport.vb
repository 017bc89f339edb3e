' Builds a cost summary sheet from a workbook chosen by ReportBuilder.ResponseCode, logs each run,
' and resets the shared request state when it finishes. Codes 1 and 2 open a named workbook and
' show it. Codes 3 and 4 open a file and read its rows, down to the MEASUREMENTS row, into arrays
' indexed by sheet row. Those rows are scaled by a factor and rewritten as an EPC table on the
' first sheet. Any other code only writes log lines. All paths meet at one finishing block that
' fixes sheet selection, labels and ResponseCode, and every runtime error goes to a handler that
' shows it, logs it and resumes.
Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

#Region " GenerateReport "

    ''' <summary>
    ''' Reads its inputs from ReportBuilder and ConfigFileLoader shared fields and writes results
    ''' back to them: ConfigValues(9) and (11), EpcTotal, Flags(10) and ResponseCode.
    ''' ReportBuilder.LogFileNumber must already name an open file, because every branch writes to
    ''' it with PrintLine.
    ''' </summary>
    Public Sub GenerateReport(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim startMonth As Short
        Dim rowIndex As Integer
        Dim costTotal As Double
        Dim outputRow As Integer
        Dim itemFlag As Integer
        Dim suffix As String
        Dim stripSuffix As Integer
        Dim worksheetNumber As Integer
        Dim measurements() As Double
        Dim unitAmounts() As Double
        Dim values() As Double
        Dim codes() As String
        Dim worksheetNumbers() As Integer
        Dim itemNames() As String
        Dim labels() As String
        Dim measurementRow As Single
        Dim row As Single
        Dim valueColumn As Integer
        Dim monthText As String
        Dim yearText As String
        Dim remainder As String
        Dim monthIndex As Integer
        Dim cancelled As Integer
        Dim startFolder As String = String.Empty

        ' Runs before On Error is set, so an exception here goes to the caller instead of to the
        ' handler at the end of this method.
        MdiParent = AppHost.GetInstance()

        ' From here on, any runtime error jumps to FileMenuErrorHandler, which shows it and then
        ' resumes at the statement after the one that failed.
        On Error GoTo FileMenuErrorHandler

        _host.RecordControlLayout(Me)
        ConfigFileLoader.ErrorFlag = 0
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Me.GetProgressBar.Visible = False

        Dim reportFile As String = String.Empty
        ' With DisplayMode 2 the status label is hidden. Any other mode shows it, and later steps
        ' write the charge text into it.
        If ReportBuilder.DisplayMode = 2 Then
            Me.StatusLabel.Visible = False
        Else
            Me.StatusLabel.Visible = True
        End If

        ' Saved so that the log-only branch can return to the folder that was current on entry.
        startFolder = CurDir()

        Me.MdiParent.Text = "LIFO for Windows - " & ReportBuilder.ReportName
        GetInstance().Text = String.Empty

        GetInstance().SheetView.NeedsRefresh = True

        ' PrintLine writes each call as one line, and extra arguments, as in the "Acct" line
        ' below, go to the next print zone on the same line.
        PrintLine(ReportBuilder.LogFileNumber, "Reversing - """ & ReportBuilder.ReportName & """" & " for " & ReportBuilder.MachineName & " on: " & Now)
        PrintLine(ReportBuilder.LogFileNumber, "Company: " & ReportBuilder.ReportName)
        PrintLine(ReportBuilder.LogFileNumber, "File   : " & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, "Path   : " & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, String.Empty & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFileNumber, "Charge : " & ReportBuilder.ConfigValues(9))
        PrintLine(ReportBuilder.LogFileNumber, "Reverse trans")
        ' SuppressCheckEvents is 0 while CheckState is assigned and 1 afterwards.
        ReportBuilder.SuppressCheckEvents = 0
        Me.GetAutoCorrectCheck.CheckState = ReportBuilder.AutoCorrectState
        ReportBuilder.SuppressCheckEvents = 1
        PrintLine(ReportBuilder.LogFileNumber, "Date only")
        PrintLine(ReportBuilder.LogFileNumber, "No OT ")
        PrintLine(ReportBuilder.LogFileNumber, "1  hr PT")
        PrintLine(ReportBuilder.LogFileNumber, "Acct " & ReportBuilder.ResponseCode & " Job" & ReportBuilder.ConfigValues(9), ReportBuilder.SessionValue1 & ReportBuilder.SessionValue2)
        ' Code 1 with an existing file opens ConfigValues(9) and jumps straight to the finishing
        ' block. If the file is missing, the code goes on to set the label and then ends in the
        ' log-only branch.
        If ReportBuilder.ResponseCode = 1 Then
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ConfigValues(9)) = True Then
                SheetView.OpenWorkbook(ReportBuilder.ConfigValues(9), ReportBuilder.OpenStatus)
                GoTo EXITOKTOCONTROK
            End If
        End If
        ' Code 2 needs a pending file name. With none, ResponseCode and PendingFileName are
        ' cleared and the method returns before the finishing block. A name for a missing file
        ' still sets the label and is consumed.
        If ReportBuilder.ResponseCode = 2 Then
            If Len(ReportBuilder.PendingFileName) <> 0 Then
                If ReportBuilder.FileOrDirectoryExists(ReportBuilder.PendingFileName) = True Then
                    SheetView.OpenWorkbook(ReportBuilder.PendingFileName, ReportBuilder.OpenStatus)
                End If
                Me.StatusLabel.Text = "Charge: " & ReportBuilder.PendingFileName
                ReportBuilder.PendingFileName = String.Empty
            Else
                ReportBuilder.ResponseCode = 0
                ReportBuilder.PendingFileName = String.Empty
                Exit Sub
            End If
        End If
        If ReportBuilder.ResponseCode = 1 Then
            Me.StatusLabel.Text = "Charge: " & ReportBuilder.ConfigValues(9)
        End If
        ' For code 4 the pending name is the report file itself. It is consumed here so that a
        ' later call does not reuse it.
        If ReportBuilder.ResponseCode = 4 Then
            reportFile = ReportBuilder.PendingFileName
            ReportBuilder.PendingFileName = String.Empty
        End If
        ' For code 3 the report file name is built from the month and year in the current input
        ' line, InputLines(CurrentIndex).
        If ReportBuilder.ResponseCode = 3 Then
            Dim thruPos As Short
            Dim yearPart As Short
            Dim yearLength As Short
            Dim nextMonth As Short
            Dim monthNumber As Short
            Dim upperMonth As String

            ' Flags(10) gets the first month, counted 1 to 12, whose name appears in
            ' ConfigValues(5). Both sides are upper-cased, so case does not matter. MonthName
            ' follows the current culture. If no name matches, it defaults to 1.
            ReportBuilder.Flags(10) = 0
            monthIndex = 1
            Do
                If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(MonthName(monthIndex))) > 0 Then
                    ReportBuilder.Flags(10) = monthIndex
                    Exit Do
                End If
                monthIndex = monthIndex + 1
            Loop Until monthIndex > 12
            If ReportBuilder.Flags(10) = 0 Then ReportBuilder.Flags(10) = 1
            ReportBuilder.PeriodText = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
            ' A period containing " thru " takes its start month from the first two characters and
            ' its year from the end of the line. Without it, startMonth stays 0 and only the year
            ' is read.
            If InStr(1, ReportBuilder.PeriodText, " thru ") > 0 Then
                thruPos = InStr(1, ReportBuilder.PeriodText, " thru ")
                startMonth = Trim(Str(ReportBuilder.ParseNumber(Strings.Left(ReportBuilder.PeriodText, 2))))
                yearPart = Strings.Right(ReportBuilder.PeriodText, 4)
                If InStr(yearPart, " thru ") <> 0 Then
                    yearLength = 2
                Else
                    yearLength = 4
                End If
                yearPart = Strings.Right(ReportBuilder.PeriodText, yearLength)
                If Len(ReportBuilder.PeriodText) > thruPos Then
                    ' The remainder starts after the first " thru ", at the next part's month.
                    remainder = Mid(ReportBuilder.PeriodText, thruPos + 6)
                    If InStr(1, remainder, " thru ") > 0 Then
                        nextMonth = ReportBuilder.ParseNumber(Strings.Left(remainder, 2))
                        ' With a second " thru ", a second part that starts with month 1 to 4
                        ' moves the start back one month. Month 9 instead becomes 12 of the
                        ' previous year; for example, 9 with 2021 gives 12 with 2020.
                        If nextMonth >= 1 And nextMonth <= 4 Then
                            If startMonth = "09" Then
                                startMonth = "12"
                                yearPart = Trim(Str(ReportBuilder.ParseNumber(yearPart) - 1))
                                If yearLength = 2 And Len(yearPart) = 1 Then yearPart = "0" & yearPart
                                If yearPart = "00" Then yearPart = "99"
                                If ReportBuilder.ParseNumber(yearPart) < 9 Then
                                    If yearPart = "0" Or Strings.Left(yearPart, 1) <> "0" Then
                                        yearPart = "0" + yearPart
                                    End If
                                End If
                            Else
                                startMonth = Trim(Str(ReportBuilder.ParseNumber(startMonth) - 1))
                            End If
                        End If
                    End If
                End If
            Else
                yearPart = Strings.Right(Trim(ReportBuilder.InputLines(ReportBuilder.CurrentIndex)), 4)
            End If
            yearText = yearPart
            monthText = startMonth
            ' Used when no start month was parsed. The loop has no exit, so the last matching
            ' month wins. If ConfigValues(5) names both March and May, monthText becomes 5.
            If monthText = 0 And Len(ReportBuilder.ConfigValues(5)) > 0 Then
                For monthNumber = 1 To 12
                    upperMonth = UCase(MonthName(monthNumber))
                    If InStr(1, UCase(ReportBuilder.ConfigValues(5)), upperMonth, vbBinaryCompare) > 0 Then monthText = monthNumber
                Next
            End If
            ' startMonth is a Short, so its text has no leading zero. Month 3 with year 2021 gives
            ' BasePath\32021.rev.
            reportFile = ReportBuilder.BasePath & "\" & monthText & yearText & ".rev"
        End If

        ' An empty name ends the run with ResponseCode 0. A name for a file that does not exist
        ' skips the open, and the steps below then work on whatever workbook is already active.
        If ReportBuilder.ResponseCode = 3 Or ReportBuilder.ResponseCode = 4 Then
            If Len(reportFile) <> 0 Then
                If ReportBuilder.FileOrDirectoryExists(reportFile) = True Then
                    SheetView.OpenWorkbook(reportFile, ReportBuilder.OpenStatus)
                End If
            Else
                ReportBuilder.ResponseCode = 0
                Exit Sub
            End If
            Dim workbook As SpreadsheetGear.IWorkbook = SheetView.ActiveWorkbook
            Dim worksheets As SpreadsheetGear.IWorksheets = workbook.Worksheets
            Dim windowInfo As SpreadsheetGear.IWindowInfo = SheetView.ActiveWorksheetWindowInfo
            ' Sheet 2 is the active sheet after these calls. The GetCellText and GetCellValue
            ' reads below go through SheetView, so they read that sheet.
            SheetView.ActiveSheetNumber = 1
            SheetView.SetSheetMode(SheetView.ActiveSheetNumber, 1)
            SheetView.ActiveSheetNumber = 2
            SheetView.SetSheetMode(SheetView.ActiveSheetNumber, 1)
            If worksheets.Count > 1 Then
                SheetView.ActiveSheetNumber = 2
                SheetView.SetSheetMode(SheetView.ActiveSheetNumber, 1)
            End If
            If worksheets.Count > 1 Then
                SheetView.ActiveSheetNumber = 2
                SheetView.SetSheetMode(SheetView.ActiveSheetNumber, 1)
            End If

            ' The text "56" at row 7, column 3 selects the layout. In that layout values come from
            ' column 5 and the I/W code columns are checked. Otherwise values come from column 3
            ' and no codes are read.
            If SheetView.GetCellText(7, 3) = "56" Then
                valueColumn = 5
            Else
                valueColumn = 3
            End If
            ' The first MEASUREMENTS row in column 1 bounds every loop below. If there is none,
            ' measurementRow stays 0, the arrays hold only index 0, and the collect and output
            ' loops do not run.
            For row = 1 To SheetView.ActiveWorksheet.UsedRange.RowCount
                If SheetView.GetCellText(row, 1) = "MEASUREMENTS" Then
                    measurementRow = row
                    Exit For
                End If
            Next

            ' Each array is indexed directly by sheet row number, 0 to measurementRow, so one
            ' index links a row's label, name, worksheet number, code and amounts.
            ReDim labels(measurementRow)
            ReDim itemNames(measurementRow)
            ReDim worksheetNumbers(measurementRow)
            ReDim codes(measurementRow)
            ReDim values(measurementRow)
            ReDim unitAmounts(measurementRow)
            ReDim measurements(measurementRow)

            Dim measurement As Double = 0
            For row = 8 To measurementRow
                ' The worksheet number is the three characters after "EPC WORKSHEET", so "EPC
                ' WORKSHEET 12" gives 12. Every row after that header carries 12 until the next
                ' header, and rows before any header carry 0.
                If Strings.Left(SheetView.GetCellText(row, 1), 13) = "EPC WORKSHEET" Then
                    worksheetNumber = Val(Trim(Mid(SheetView.GetCellText(row, 1), 14, 3)))
                End If
                worksheetNumbers(row) = worksheetNumber
                ' Only rows with text in column 2 become item rows. Column 1 gives the label and
                ' column 2 the name.
                If Len(SheetView.GetCellText(row, 2)) <> 0 Then
                    labels(row) = SheetView.GetCellText(row, 1)
                    itemNames(row) = SheetView.GetCellText(row, 2)
                    stripSuffix = 0
                    suffix = String.Empty
                    suffix = Strings.Right(itemNames(row), 1)
                    ' A single trailing s, F, M, A, e or H is dropped, with case mattering, so
                    ' "Units" becomes "Unit".
                    If suffix = "s" Or suffix = "F" Or suffix = "M" Or suffix = "A" Or suffix = "e" Or suffix = "H" Then stripSuffix = 1
                    If stripSuffix = 1 Then itemNames(row) = Strings.Left(itemNames(row), Len(itemNames(row)) - 1)

                    itemFlag = 0
                    ' The checks run in order column 3 "I", column 5 "I", column 3 "W", column 5
                    ' "W", and each match overwrites the code, so the last match wins. "I" is
                    ' matched in either case and "W" only in upper case. Any code marks the row so
                    ' that its value is not captured.
                    If valueColumn = 5 Then
                        If UCase(Strings.Right(SheetView.GetCellText(row, 3), 1)) = "I" Then
                            codes(row) = UCase(Strings.Right(SheetView.GetCellText(row, 3), 1))
                            itemFlag = 1
                        End If
                        If UCase(Strings.Right(SheetView.GetCellText(row, 5), 1)) = "I" Then
                            codes(row) = UCase(Strings.Right(SheetView.GetCellText(row, 5), 1))
                            itemFlag = 1
                        End If
                        If Strings.Right(SheetView.GetCellText(row, 3), 1) = "W" Then
                            codes(row) = Strings.Right(SheetView.GetCellText(row, 3), 1)
                            itemFlag = 1
                        End If
                        If Strings.Right(SheetView.GetCellText(row, 5), 1) = "W" Then
                            codes(row) = Strings.Right(SheetView.GetCellText(row, 5), 1)
                            itemFlag = 1
                        End If
                        If itemFlag = 0 Then
                            If Trim(SheetView.GetCellText(row, 3)) = "itm" Then GoTo NEXTLINETOTEST2
                            If Trim(SheetView.GetCellText(row, 3)) = "bonus" Then
                            End If
                        End If
                    End If
NEXTLINETOTEST2:
                    ' A value is kept only when the cell has text, the row has no code, and the
                    ' value is not zero.
                    If Len(SheetView.GetCellText(row, valueColumn)) And itemFlag = 0 Then
                        If SheetView.GetCellValue(row, valueColumn) <> 0 Then
                            values(row) = SheetView.GetCellValue(row, valueColumn)
                        End If
                    End If
                End If
                ' Column 1 can also mark a per-unit amount or the EPC measurement. When several
                ' measurement rows exist, the last one sets the measurement used for scaling.
                If Len(SheetView.GetCellText(row, 1)) >= 18 Then
                    If Strings.Right(SheetView.GetCellText(row, 1), 19) = "AMOUNT OF EACH UNIT" Then
                        unitAmounts(row) = SheetView.GetCellValue(row, valueColumn)
                    End If
                    If Strings.Left(SheetView.GetCellText(row, 1), 15) = "EPC MEASUREMENT" Then
                        measurements(row) = SheetView.GetCellValue(row, valueColumn)
                        measurement = SheetView.GetCellValue(row, valueColumn)
                    End If
                End If
            Next
            ' Scaling applies only when both numbers are positive. A target of 5000 with a
            ' measurement of 4000 gives 1.25, so a value of 80 is written as 100.00. Otherwise the
            ' factor is 1.
            Dim factor As Double = 1
            If measurement > 0 And ReportBuilder.TargetTotal > 0 Then
                factor = ReportBuilder.TargetTotal / measurement
            End If

            Dim chargePos As Short
            Dim chargeText As String
            Dim consPos As Short
            Dim closePos As Integer
            ' Scans upward from the last used row to the MEASUREMENTS row. When several "Material
            ' written up" rows exist, the top one is handled last, and its results remain in
            ' ConfigValues(9) and (11).
            For row = SheetView.ActiveWorksheet.UsedRange.RowCount To measurementRow Step -1
                If Strings.Left(SheetView.GetCellText(row, 1), 19) = "Material written up" Then
                    chargePos = InStr(SheetView.GetCellText(row, 1), "Charge to job : ", vbBinaryCompare)
                    ' Keeps the text after the marker. When the marker is absent, chargePos is 0
                    ' and the whole cell text is kept.
                    If chargePos > 0 Then chargePos = chargePos + Len("Charge to job : ") - 1
                    chargeText = Strings.Right(SheetView.GetCellText(row, 1), Len(SheetView.GetCellText(row, 1)) - chargePos)
                    ' A closing ")" is looked for at offsets 4 and 5 from the "cons :" position.
                    ' With chargeText "123)ABC" and no "cons :", consPos is 0 and the ")" sits at
                    ' character 4. ConfigValues(9) becomes "123" and ConfigValues(11) becomes
                    ' "ABC".
                    consPos = InStr(chargeText, "cons :", vbBinaryCompare)
                    closePos = 0
                    If Len(chargeText) >= consPos + 4 Then
                        If Mid(chargeText, consPos + 4, 1) = ")" Then
                            closePos = consPos + 4
                        ElseIf Mid(chargeText, consPos + 5, 1) = ")" Then
                            closePos = consPos + 5
                        End If
                    End If
                    If closePos > 0 And Len(chargeText) > closePos Then
                        ReportBuilder.ConfigValues(11) = Mid(chargeText, closePos + 1, Len(chargeText) - closePos)
                        ReportBuilder.ConfigValues(9) = Strings.Left(chargeText, closePos - 1)
                    End If
                    ' With no ")" found, the whole text becomes the charge and ConfigValues(11) is
                    ' cleared. If ")" is the last character, neither branch runs and both values
                    ' stay unchanged.
                    If closePos = 0 And Len(chargeText) > 0 Then
                        ReportBuilder.ConfigValues(11) = String.Empty
                        ReportBuilder.ConfigValues(9) = chargeText
                    End If
                End If
            Next

            SheetView.ClearRange(RangeClearOptions.All)
            ' The first sheet, worksheets(0) in the zero-based collection, becomes the visible
            ' summary sheet. Its tab strip is hidden.
            SheetView.ActiveSheetNumber = 1
            SheetView.ActiveWorksheet = worksheets(0)
            GetInstance().SheetView.SetSheetName(1, "Support_Formulas")
            workbook.WindowInfo.DisplayWorkbookTabs = False
            GetInstance().SheetView.SetCellText(1, 1, "LIFO for Windows - " & ReportBuilder.ReportName)
            ' The charge line reads the input line after the current one, InputLines(CurrentIndex
            ' + 1).
            GetInstance().SheetView.SetCellText(2, 1, "Charge: " & ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1))
            GetInstance().SheetView.SetCellText(3, 1, reportFile)
            GetInstance().SheetView.SelectRange(5, 1, 7, 4)
            GetInstance().SheetView.SetAlignment(SpreadsheetGear.HAlign.Center, False, SpreadsheetGear.VAlign.Bottom, 0)
            GetInstance().SheetView.SetCellText(5, 1, "EPC")
            GetInstance().SheetView.SetCellText(6, 1, "Units")
            GetInstance().SheetView.SetCellText(7, 1, "Costs")
            GetInstance().SheetView.SetCellText(5, 2, "W/S")
            GetInstance().SheetView.SetCellText(6, 2, "Costs")
            GetInstance().SheetView.SetCellText(7, 2, "Wrhs")
            GetInstance().SheetView.SetCellText(5, 3, "Per E/A")
            GetInstance().SheetView.SetCellText(6, 3, "Codes")
            GetInstance().SheetView.SetCellText(7, 3, "Price")
            GetInstance().SheetView.SetCellText(7, 4, "Totals")
            ' Column widths are set only if the sheet ends up unprotected.
            If SheetView.ActiveWorksheet.ProtectContents = True Then SheetView.ActiveWorksheet.Unprotect(String.Empty)
            If SheetView.ActiveWorksheet.ProtectContents = False Then
                SheetView.SetColumnWidth(1, 3000)
                SheetView.SetColumnWidth(2, 2700)
                SheetView.SetColumnWidth(3, 3500)
                SheetView.SetColumnWidth(4, 14000)
            End If
            ReportBuilder.EpcTotal = 0
            ' outputRow starts at the last header row, 7, so the first table line goes to row 8.
            ' The loop writes only as many lines as there are rows with data.
            outputRow = 7
            For row = 9 To measurementRow
                ' A row with a code shows that code in column 3 in place of the scaled value.
                If values(row) <> 0 Or Len(codes(row)) <> 0 Then
                    outputRow = outputRow + 1
                    SheetView.SetCellText(outputRow, 1, itemNames(row))
                    SheetView(outputRow, 2) = Convert.ToString(worksheetNumbers(row))
                    If Len(values(row)) <> 0 Then SheetView(outputRow, 3) = FormHelpers.FormatValue(values(row) * factor, "#,##0.00")
                    If Len(codes(row)) <> 0 Then SheetView.SetCellText(outputRow, 3, codes(row))
                    SheetView.SetCellText(outputRow, 4, labels(row))
                End If
                ' Lines for one source row come in a fixed order: the item line, then its unit
                ' amount line, then a cost total line.
                If unitAmounts(row) <> 0 Then
                    outputRow = outputRow + 1
                    SheetView.SetCellText(outputRow, 4, "EPC FOR ITM#" & worksheetNumbers(row))
                    SheetView(outputRow, 3) = Convert.ToString(unitAmounts(row) * factor)
                    ' costTotal is never reset here. Each EPC COSTS TOTAL therefore includes every
                    ' unit amount above it: with a factor of 1.25, unit amounts of 100 and 40 add
                    ' up to 175.00.
                    costTotal = costTotal + FormHelpers.FormatValue(unitAmounts(row) * factor, "#,##0.00")
                End If
                If measurements(row) <> 0 Then
                    outputRow = outputRow + 1
                    SheetView.SetCellText(outputRow, 4, "EPC COSTS TOTAL")
                    SheetView(outputRow, 3) = FormHelpers.FormatValue(costTotal, "#,##0.00")
                    ' EpcTotal is read back from the cell just written, so it holds the value
                    ' shown on the sheet.
                    ReportBuilder.EpcTotal = SheetView(outputRow, 3)
                End If
            Next

            ' Cells is the SpreadsheetGear range indexer, which counts from zero. (4, 0) is
            ' therefore the first column of the fifth row, where the EPC header begins.
            SheetView.ActiveWorksheet.Cells(4, 0, outputRow, 0).HorizontalAlignment = SpreadsheetGear.HAlign.Left
            SheetView.ActiveWorksheet.Cells(7, 1, outputRow, 1).HorizontalAlignment = SpreadsheetGear.HAlign.Center
            SheetView.ActiveWorksheet.Cells(7, 2, outputRow, 2).HorizontalAlignment = SpreadsheetGear.HAlign.Right
            SheetView.ActiveWorksheet.Cells(4, 0, outputRow, 0).VerticalAlignment = SpreadsheetGear.VAlign.Bottom
            SheetView.ActiveWorksheet.Cells(7, 1, outputRow, 4).VerticalAlignment = SpreadsheetGear.VAlign.Bottom
            ' The currency format and ApplyFormatting apply to this selection: column 3 from row 8
            ' to one row below the last table line.
            SheetView.SelectRange(8, 3, outputRow + 1, 3)

            SheetView.NumberFormat = "$###,###,###.00"
            SheetView.ApplyFormatting(15)
            ' The row count is the MEASUREMENTS row plus 10, but at least 30. For example, 12
            ' gives 22, which is raised to 30.
            SheetView.SetRowCount(measurementRow + 10)
            If SheetView.GetRowCount() < 30 Then SheetView.SetRowCount(30)
            ' Zero-based column 1 is the second column. The date format is set on that whole
            ' column.
            SheetView.ActiveWorksheet.Cells(1, 1, SheetView.GetRowCount(), 1).EntireColumn.NumberFormat = "mm/dd/yy"
            SheetView.ActiveWorksheet.Cells(7, 1, 7, 1).Activate()
        Else
            ' Any code other than 3 or 4 that reaches this point only writes log lines and returns
            ' to the folder saved on entry. A code-1 file that opened skips this branch, including
            ' that folder change.
            PrintLine(ReportBuilder.LogFileNumber, " on: ")
            PrintLine(ReportBuilder.LogFileNumber, "Import : " & ReportBuilder.ConfigValues(9))
            PrintLine(ReportBuilder.LogFileNumber, " on: ")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            SheetView.SetViewMode(ViewMode.Busy)
            PrintLine(ReportBuilder.LogFileNumber, "Reversing - """ & ReportBuilder.ReportName & """" & " for " & ReportBuilder.MachineName & " on: " & Now)

            PrintLine(ReportBuilder.LogFileNumber, "Company: " & ReportBuilder.ReportName)
            PrintLine(ReportBuilder.LogFileNumber, "File   : " & ConfigFileLoader.ReferenceFile)
            PrintLine(ReportBuilder.LogFileNumber, "Path   : " & ReportBuilder.BasePath)
            PrintLine(ReportBuilder.LogFileNumber, "Charge : " & ReportBuilder.ConfigValues(9))
            PrintLine(ReportBuilder.LogFileNumber, "Reverse trans")
            PrintLine(ReportBuilder.LogFileNumber, " on: ")

            PrintLine(ReportBuilder.LogFileNumber, "Reversing from ImportSpec command: " & ReportBuilder.ConfigValues(9))
            PrintLine(ReportBuilder.LogFileNumber, " on: ")

            System.Windows.Forms.Cursor.Current = Cursors.Default
            SheetView.SetViewMode(ViewMode.Normal)

            ChDrive(startFolder)
            ChDir(startFolder)
            GoTo EXITOKTOCONTROK
        End If

' Every path that gets past the early exits meets here: the early code-1 open, the log-only branch
' and the finished summary.
EXITOKTOCONTROK:
        rowIndex = 1
        Do
            If rowIndex >= SheetView.GetRowCount() Then Exit Do
            If InStr(1, UCase(SheetView.GetCellText(rowIndex, 1)), "WORKSHEET") > 0 Then Exit Do
            rowIndex = rowIndex + 1
        Loop Until rowIndex > 10
        SheetView.IsReady = True
        Me.NotesBox.Visible = False
        SheetView.SetDisplayWidth(1100)
        SheetView.NeedsRefresh = True

        Dim activeSheet As Integer = SheetView.ActiveSheetNumber
        ' A zero sheet number is raised to 1, so that exactly one sheet is left selected by the
        ' loop below.
        If SheetView.ActiveSheetNumber = 0 Then
            SheetView.ActiveSheetNumber = 1
        End If
        For monthIndex = 1 To SheetView.SheetCount
            If SheetView.ActiveSheetNumber = monthIndex Then
                SheetView.SetSheetSelected(monthIndex, True)
            Else
                SheetView.SetSheetSelected(monthIndex, False)
            End If
        Next
        Dim workbookSet As SpreadsheetGear.IWorkbookSet
        workbookSet = SheetView.ActiveWorkbookSet
        ' Calculation is set to manual, so formulas in the workbook are not recalculated
        ' automatically after this point.
        workbookSet.Calculation = SpreadsheetGear.Calculation.Manual

        ' This must run before ResponseCode is reset below, because the label text depends on
        ' which code started the run.
        If ReportBuilder.ReportKind = 1 Then
            If ReportBuilder.ResponseCode = 3 Or ReportBuilder.ResponseCode = 4 Then
                Me.StatusLabel.Text = "Charge: " & reportFile
            ElseIf ReportBuilder.ResponseCode = 1 Then
                Me.StatusLabel.Text = "Charge: " & ReportBuilder.ConfigValues(9)
            End If
            Me.StatusLabel.Refresh()
        End If

        ' The navigation labels show the current and next input lines, which needs CurrentIndex +
        ' 1 to exist. At index 0 both are hidden.
        If ReportBuilder.CurrentIndex > 0 Then
            Me.NotesBox.Text = "Back  >>  " & Trim(ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            Me.FileMenu.Text = "Fwd    >>  " & Trim(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1))
        Else
            Me.NotesBox.Visible = False
            Me.FileMenu.Visible = False
        End If

        ' Clears the request so that a later call does not repeat it. The log line below therefore
        ' always records a response of 0.
        ReportBuilder.ResponseCode = 0
        SheetView.SelectRange(8, 2, 8, 2)

        GetInstance().SheetView.SetUpdating(False)
        PrintLine(ReportBuilder.LogFileNumber, " on: ")

        PrintLine(ReportBuilder.LogFileNumber, "File reversed: " & ReportBuilder.ConfigValues(9) & " Response  : " & ReportBuilder.ResponseCode)
        PrintLine(ReportBuilder.LogFileNumber, " on: ")

        Exit Sub

FileMenuErrorHandler:

        'IF THE ERROR NUMBER IS FOR USER CANCEL THEN EXIT SUB WITHOUT DISPLAY ANY MESSAGE
        If ConfigFileLoader.LastErrorCode = ConfigFileLoader.CancelRequested Then
            ' A user cancel sets ErrorFlag to 1. When cancelled is 1, the default folder is
            ' restored and the method returns with no message. Otherwise updating is stopped and
            ' the code falls through to the message.
            ConfigFileLoader.ErrorFlag = 1
            If cancelled = 1 Then
                ChDrive(ConfigFileLoader.DefaultFolder)
                ChDir(ConfigFileLoader.DefaultFolder)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            Else
                SheetView.SetUpdating(False)
                System.Windows.Forms.Cursor.Current = Cursors.IBeam
            End If
        End If
        ' ErrorToString gives the text of the error currently in Err, and the same text is written
        ' to the log.
        MessageBox.Show("Error: " & ErrorToString(), String.Empty, MessageBoxButtons.OK)

        PrintLine(ReportBuilder.LogFileNumber, "File reversed: " & ReportBuilder.ConfigValues(9) & " Response  : " & ErrorToString() & " on: " & ErrorToString() & " With Message: " & ReportBuilder.PendingFileName)

        ' Resumes at the statement after the one that failed, so the run goes on. The error
        ' handler stays active, so later errors come back here.
        Resume Next

        If ErrorToString() = "No active window." Then
            MessageBox.Show("No active window.  Click on a worksheet to make it active first!", String.Empty, MessageBoxButtons.OK)
            System.Windows.Forms.Cursor.Current = Cursors.IBeam
        End If

        If ErrorToString() = "Operation is canceled." Then
            Resume Next
        End If

        If ErrorToString() = "Can't find project or library." Then
            MessageBox.Show("Excel is not available -- Excel session must be started or aborted Order!", String.Empty, MessageBoxButtons.OK)
            Exit Sub
            Resume Next
        End If
    End Sub

#End Region

End Class
