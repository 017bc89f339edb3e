' Builds a report by reading a setup sheet, collecting key, second-key and mark values from each
' listed source sheet, and writing the matching marks beside the keys of one target sheet. Phase 1
' scans the sources and stores the values of each collected row at one shared index across
' parallel arrays. Phase 2 sorts the source list and the target list on a temporary sheet, merges
' them by key with a second-key fallback, writes marks and flags to the original target rows, and
' adds a footer of counts and elapsed time. Every read and write goes through the workbook and
' sheet that ThisApp has active at that moment, so the order of the steps that switch workbooks
' and sheets matters. Runtime errors set ConfigFileLoader.ErrorFlag, and execution then continues
' at the next statement.
Imports SpreadsheetGear

Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub GenerateReport2(sender As Object, e As EventArgs) Handles ReportMenuItem.Click
        ' Any runtime error sets ConfigFileLoader.ErrorFlag and resumes at the statement after the
        ' one that failed, so a bad cell or a missing sheet does not stop the run, and the lock
        ' release after Phase 1 is still reached.
        On Error GoTo err_button4_Click

        ' bk records progress: Start here, LogStep at each phase, and Finish once the marks are
        ' written and before the footer is built.
        Dim lastrow As Single, waDir As String, bk As New ReportBuilder.ProgressLog(StringTable.GetString(1771066098))
        bk.Start()
        Dim file_ct As Short
        Dim a0_us_rw As Single
        Dim workbook As SpreadsheetGear.IWorkbook = ThisApp.ActiveWorkbook
        Dim worksheets As SpreadsheetGear.IWorksheets = workbook.Worksheets
        Dim worksheet = ThisApp.ActiveWorksheetWindowInfo
        Dim workbookSet As SpreadsheetGear.IWorkbookSet = ThisApp.ActiveWorkbookSet
        Dim wb_row As Single
        ' Dim a(n) gives indices 0 to n, and a0_ct is incremented before each store, so the four
        ' Phase 1 arrays use indices 1 to 1,500,000 and index 0 stays empty.
        Dim max_array_item As Single = 1500000
        Dim a0(max_array_item) As String
        Dim a0_c1(max_array_item) As String
        Dim a0_c2(max_array_item) As String
        Dim a0_c3(max_array_item) As String
        Dim max_workbook_index As Integer = 30
        Dim wki(max_workbook_index) As String
        ' In these tables, first index 1 holds the settings of each source at its setup position
        ' (1 to 30), and first index 2 holds the single target's settings at position 1.
        Dim wks(2, max_workbook_index) As String
        Dim col_ndx(2, max_workbook_index) As Integer
        Dim col_lgr(2, max_workbook_index) As Integer
        Dim row_beg(2, max_workbook_index) As Integer
        Dim col_out(2, max_workbook_index) As Integer
        wb_row = 0
        Dim columnLetters As String = String.Empty
        ' Both runStarted and runFinished are taken afresh on every call.
        Dim runStarted As DateTime = Now
        ' UCase makes the test case-insensitive, so "testing" anywhere in A1 hides the toolbar and
        ' the filter menu item; nothing in this method shows them again.
        Dim stxt As String = Trim(UCase(ThisApp.GetCellValueText(1, 1)))
        If (InStr(stxt, "TESTING") <> 0) Then
            Toolbar1.Visible = False
            FilterMenuItem.Visible = False
        End If
        ' Setup rows 21 to 50 list the sources: column 2 path, 3 sheet name, 4 key column, 5
        ' second-key column, 6 first data row, 7 mark column. Rows with a blank path are skipped
        ' without leaving a gap, so the thirty rows give at most thirty entries in wki.
        wb_row = 21
        Do
            If Len(ThisApp.GetCellValueText(wb_row, 2)) Then
                file_ct += 1
                wki(file_ct) = ThisApp.GetCellValueText(wb_row, 2)
                wks(1, file_ct) = ThisApp.GetCellValueText(wb_row, 3)
                ' A column cell with text whose Val is 0, such as "D", is read as letters. Any
                ' other cell is read as a number. SpreadsheetGear column indexes are zero-based,
                ' so Range("D1").Column is 3, and adding 1 gives 4, the 1-based numbering that
                ' ThisApp's row and column arguments use.
                If Len(ThisApp.GetCellValueText(wb_row, 4)) > 0 And Val(ThisApp.GetCellValueText(wb_row, 4)) = 0 Then
                    columnLetters = ThisApp.GetCellValueText(wb_row, 4)
                    If Len(columnLetters) Then col_ndx(1, file_ct) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
                Else
                    col_ndx(1, file_ct) = ThisApp(wb_row, 4)
                End If
                If Len(ThisApp.GetCellValueText(wb_row, 5)) > 0 And Val(ThisApp.GetCellValueText(wb_row, 5)) = 0 Then
                    columnLetters = ThisApp.GetCellValueText(wb_row, 5)
                    If Len(columnLetters) Then col_lgr(1, file_ct) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
                Else
                    col_lgr(1, file_ct) = ThisApp(wb_row, 5)
                End If
                If Len(ThisApp.GetCellValueText(wb_row, 7)) > 0 And Val(ThisApp.GetCellValueText(wb_row, 7)) = 0 Then
                    columnLetters = ThisApp.GetCellValueText(wb_row, 7)
                    If Len(columnLetters) Then col_out(1, file_ct) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
                Else
                    col_out(1, file_ct) = ThisApp(wb_row, 7)
                End If
                ' The first data row is always read as a number; no letter form applies here.
                row_beg(1, file_ct) = ThisApp(wb_row, 6)
            End If
            wb_row += 1
        Loop While wb_row <= 50
        Dim lr As Integer = file_ct
        Dim targetPathRow As Integer = 0
        Dim targetSheetRow As Integer = 0
        Dim targetKeyRow As Integer = 0
        Dim targetSecondRow As Integer = 0
        Dim targetFirstRow As Integer = 0
        Dim targetOutputRow As Integer = 0
        Dim default_row As Integer = 0
        Dim last_col As Integer = 0
        Dim last_lgr As String = String.Empty
        Dim footer_beg As Integer = 0
        Dim stx As String = String.Empty
        Dim lgr_col As Integer
        Dim footer_v As Double
        ' Rows 4 to 15 are searched for labels in column 1, with each value in column 2. InStr
        ' means a label only has to contain the word, and when two rows match, the lower one wins
        ' because it is found later.
        wb_row = 4
        Do
            stx = ThisApp.GetCellValueText(wb_row, 1)
            If InStr(stx, "CENTER 1") <> 0 Then
                targetPathRow = wb_row
            End If
            If InStr(stx, "CENTER 2") <> 0 Then
                targetSheetRow = wb_row
            End If
            If InStr(stx, "INSTRUMENT") <> 0 Then
                targetKeyRow = wb_row
            End If
            If InStr(stx, "SYNTHETIC") <> 0 Then
                targetSecondRow = wb_row
            End If
            If InStr(stx, "SOURCE COLUMN") <> 0 Then
                targetFirstRow = wb_row
            End If
            If InStr(stx, "OUTLIER") <> 0 Then
                targetOutputRow = wb_row
            End If
            If InStr(stx, StringTable.GetString(1771065622)) <> 0 Then
                default_row = wb_row
            End If
            If InStr(stx, "LAST COLUMN") <> 0 Then
                If Len(ThisApp.GetCellValueText(wb_row, 2)) > 0 And Val(ThisApp.GetCellValueText(wb_row, 2)) = 0 Then
                    columnLetters = ThisApp.GetCellValueText(wb_row, 2)
                    If Len(columnLetters) Then lgr_col = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
                Else
                    lgr_col = wb_row
                    last_col = ThisApp(wb_row, 2)
                End If
            End If
            ' last_lgr is trimmed and upper-cased, so a FILENAME value of "initial data" with any
            ' spacing around it turns on the file-name output in both phases.
            If InStr(stx, "FILENAME") <> 0 Then
                lgr_col = wb_row
                last_lgr = UCase(Trim(ThisApp.GetCellValueText(wb_row, 2)))
            End If
            If InStr(stx, "START SHEET") <> 0 Then
                footer_beg = wb_row
                footer_v = ThisApp(wb_row, 2)
            End If
            wb_row += 1
        Loop While wb_row <= 15
        ' Without a SYNTHETIC row, the second key is read from the INSTRUMENT row.
        If targetSecondRow <= 0 Then
            targetSecondRow = targetKeyRow
        End If
        ' The CENTER 1 value serves three purposes: it becomes ReportBuilder's data path, its
        ' output path, and the workbook opened for Phase 2.
        waDir = ThisApp.GetCellValueText(targetPathRow, 2)
        ReportBuilder.DataPath = waDir
        ReportBuilder.OutputPath = waDir
        ' The target's settings come from the labelled rows and are stored at position 1 of the
        ' index-2 tables, using the same letter-or-number rule as the sources.
        wks(2, 1) = ThisApp.GetCellValueText(targetSheetRow, 2)
        If Len(ThisApp.GetCellValueText(targetKeyRow, 2)) > 0 And Val(ThisApp.GetCellValueText(targetKeyRow, 2)) = 0 Then
            columnLetters = ThisApp.GetCellValueText(targetKeyRow, 2)
            If Len(columnLetters) Then col_ndx(2, 1) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
        Else
            col_ndx(2, 1) = ThisApp(targetKeyRow, 2)
        End If
        If Len(ThisApp.GetCellValueText(targetSecondRow, 2)) > 0 And Val(ThisApp.GetCellValueText(targetSecondRow, 2)) = 0 Then
            columnLetters = ThisApp.GetCellValueText(targetSecondRow, 2)
            If Len(columnLetters) Then col_lgr(2, 1) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
        Else
            col_lgr(2, 1) = ThisApp(targetSecondRow, 2)
            ' A numeric second-key column of 0 falls back to the key column, so the target's
            ' second-key list then repeats its keys.
            If col_lgr(2, 1) = 0 Then
                col_lgr(2, 1) = col_ndx(2, 1)
            End If
        End If
        If Len(ThisApp.GetCellValueText(targetOutputRow, 2)) > 0 And Val(ThisApp.GetCellValueText(targetOutputRow, 2)) = 0 Then
            columnLetters = ThisApp.GetCellValueText(targetOutputRow, 2)
            If Len(columnLetters) Then col_out(2, 1) = ThisApp.ActiveWorksheet.Range(columnLetters & 1).Column + 1
        Else
            col_out(2, 1) = ThisApp(targetOutputRow, 2)
        End If
        row_beg(2, 1) = ThisApp(targetFirstRow, 2)
        ' A missing or zero SOURCE COLUMN value makes target data start at row 2, below a single
        ' header row.
        If row_beg(2, 1) = 0 Then
            row_beg(2, 1) = 2
        End If
        ' default_val is written into every target row that ends without a mark.
        Dim default_val As String = ThisApp.GetCellValueText(default_row, 2)
        ' The START SHEET value cell and the cell below it are reset to zero before any source is
        ' read.
        ThisApp(footer_beg, 2) = 0.0
        ThisApp(footer_beg + 1, 2) = 0.0

        Dim file_ndx As Integer = 0
        Dim sourceFileName As String = String.Empty
        Dim a1 As String
        Dim sourcePath As String = String.Empty
        Dim ndx_i As Single = 0
        Dim lastWPosition As Short = 0
        lastrow = 0
        Dim a0_ct As Single = 0
        Dim alpha_or_numeric As Short = 0
        Dim markText As String = String.Empty
        Dim last_v As String = String.Empty
        Dim ndx_j As Single = 0
        Dim blank_ct As Single = 0
        ' GetLock and ReleaseLock bracket the whole Phase 1 loop.
        ThisApp.GetLock()
        Dim tw As SpreadsheetGear.IWorkbook = ThisApp.ActiveWorkbook
        Dim ws As SpreadsheetGear.IWorksheets = tw.Worksheets
        Dim tws = ThisApp.ActiveWorksheetWindowInfo
        Dim tw_set As SpreadsheetGear.IWorkbookSet = ThisApp.ActiveWorkbookSet
        For file_ndx = 1 To lr
            If Len(wki(file_ndx)) > 0 Then
                ' The progress text shows the share of sources started; source 3 of 12 shows
                ' "25%".
                StatusLabel.Text = "Data File " & file_ndx & " of " & lr & " - " & Format(file_ndx / lr, "0%")
                a1 = wki(file_ndx)
                sourcePath = wki(file_ndx)
                ' A workbook is reloaded only when its path differs from the previous entry.
                ' Consecutive setup rows naming the same file therefore read different sheets of
                ' one loaded workbook. If the path does not exist, tw keeps the previously loaded
                ' workbook. A source whose sheet is not in its workbook is skipped.
                If file_ndx >= 2 Then
                    If wki(file_ndx) <> wki(file_ndx - 1) Then
                        If ReportBuilder.FileOrDirectoryExists(wki(file_ndx)) Then
                            tw = SpreadsheetGear.Factory.GetWorkbook(wki(file_ndx))
                        End If
                    End If
                ElseIf file_ndx = 1 Then
                    If ReportBuilder.FileOrDirectoryExists(wki(file_ndx)) Then
                        tw = SpreadsheetGear.Factory.GetWorkbook(wki(file_ndx))
                    End If
                End If
                If ReportBuilder.FileOrDirectoryExists(wki(file_ndx)) Then
                    tw_set.Calculation = SpreadsheetGear.Calculation.Manual
                    tw_set.Calculation = SpreadsheetGear.Calculation.Automatic
                    ws = tw.Worksheets
                    ThisApp.ActiveWorkbook = tw
                End If
                ' sourceFileName is the text after the last "W" in the path. For "X\W12.xls", W is at
                ' position 3, which gives "12.xls".
                lastWPosition = 0
                For ndx_i = Len(sourcePath) To 1 Step -1
                    If Mid(sourcePath, ndx_i, 1) = "W" Then
                        lastWPosition = ndx_i
                        Exit For
                    End If
                Next
                ' When the path has no "W", lastWPosition stays 0 and the whole path is kept as
                ' the file name.
                sourceFileName = Strings.Right(sourcePath, Len(sourcePath) - lastWPosition)
                ' AndAlso short-circuits, so an empty sheet name never indexes ws.
                If Len(wks(1, file_ndx)) AndAlso ws(wks(1, file_ndx)) IsNot Nothing Then
                    ThisApp.ActiveWorksheet = ws(wks(1, file_ndx))
                    ' The used range's row count is taken as the last data row, so rows from
                    ' row_beg down to that count are scanned.
                    lastrow = ThisApp.ActiveWorksheet.UsedRange.RowCount
                    alpha_or_numeric = 0
                    For wb_row = row_beg(1, file_ndx) To lastrow
                        ' DoEvents lets the form repaint and handle input during long scans.
                        Application.DoEvents()
                        markText = Trim(ThisApp.GetCellValueText(wb_row, col_out(1, file_ndx)))
                        ' Only rows whose mark cell has text are collected. The key, second key,
                        ' mark and file name all come from that row and share index a0_ct, and
                        ' this is what keeps them together through the later sort.
                        If Len(markText) Then
                            a0_ct += 1
                            a0(a0_ct) = Trim(ThisApp.GetCellValueText(wb_row, col_ndx(1, file_ndx)))
                            a0_c1(a0_ct) = Trim(ThisApp.GetCellValueText(wb_row, col_lgr(1, file_ndx)))
                            If alpha_or_numeric = 1 Then
                                last_v = String.Empty
                                ndx_j = 0
                                If Strings.Left(last_v, 1) = Chr(39) Then
                                    ndx_j = 1
                                    Do
                                        Dim strip_len As Integer = Len(last_v)
                                        last_v = Strings.Right(last_v, strip_len - 1)
                                        If Strings.Left(last_v, 1) <> Chr(39) Then
                                            Exit Do
                                        Else
                                            ndx_j += 1
                                        End If
                                    Loop While ndx_j <= 20

                                End If
                                If Len(last_v) Then
                                    a0(a0_ct) = last_v
                                End If
                            End If

                            ' Each a0_ct is a fresh index, so this test holds on every collected
                            ' row. Marks starting with ' or " are kept and set ErrorFlag. Any
                            ' other mark is kept only when it is exactly "#", "*" or "x", because
                            ' Left of a one-character string returns it whole. A mark such as "xy"
                            ' or "#1" is replaced by empty text and counted in blank_ct.
                            If Len(a0_c2(a0_ct)) = 0 Then
                                a0_c2(a0_ct) = Trim(ThisApp.GetCellValueText(wb_row, col_out(1, file_ndx)))
                                If Strings.Left(a0_c2(a0_ct), 1) <> Chr(39) And Strings.Left(a0_c2(a0_ct), 1) <> Chr(34) And Len(a0_c2(a0_ct)) > 0 Then
                                    If Strings.Left(a0_c2(a0_ct), 2) <> "#" And Strings.Left(a0_c2(a0_ct), 2) <> "*" And Strings.Left(a0_c2(a0_ct), 2) <> "x" And Len(a0_c2(a0_ct)) > 0 Then
                                        a0_c2(a0_ct) = ""
                                        blank_ct += 1
                                    End If
                                Else
                                    ConfigFileLoader.ErrorFlag = 1

                                End If

                                ' File names are stored only in INITIAL DATA mode; otherwise a0_c3
                                ' stays empty and column 4 of the scratch sheet is blank.
                                If last_lgr = "INITIAL DATA" Then
                                    a0_c3(a0_ct) = sourceFileName
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ThisApp.ReleaseLock()
        bk.LogStep("Phase 1, Retrieve Data for Analysis")
        ' The output workbook is opened at the CENTER 1 path and becomes ThisApp's active workbook
        ' for the rest of the run.
        If ReportBuilder.FileOrDirectoryExists(waDir) Then
            ThisApp.OpenWorkbook(waDir, ReportBuilder.OpenResult)
        End If
        Dim out_workbook As SpreadsheetGear.IWorkbook = ThisApp.ActiveWorkbook
        Dim out_worksheets As SpreadsheetGear.IWorksheets = out_workbook.Worksheets
        Dim out_worksheet = ThisApp.ActiveWorksheetWindowInfo
        Dim out_workbookSet As SpreadsheetGear.IWorkbookSet = ThisApp.ActiveWorkbookSet
        ThisApp.ActiveWorksheet.ProtectContents = False
        out_workbookSet.Calculation = SpreadsheetGear.Calculation.Manual
        out_workbookSet.Calculation = SpreadsheetGear.Calculation.Automatic
        ' Switches to the target sheet named in the CENTER 2 row, which Phase 2 reads and writes.
        ThisApp.ActiveWorksheet = out_workbook.Worksheets(wks(2, 1))

        Dim a2_v_ck As String
        Dim targetKeys(max_array_item) As String
        Dim targetSeconds(max_array_item) As String
        Dim keyText As String = String.Empty
        Dim secondCellText As String = String.Empty
        Dim row_b_end As Integer = 0
        Dim col_c_v As Short = 0
        Dim use_this_lgr As Single = 0
        Dim lgr_col_2 As Single = 0
        ndx_i = 1
        ' All of Phase 2 runs only when the target sheet name is non-empty and the sheet exists.
        If Len(wks(2, 1)) <> 0 AndAlso out_worksheets(wks(2, 1)) IsNot Nothing Then
            Dim sheet_ndx As Short
            Dim footer_d As Short
            Dim row_ofs As Short
            a2_v_ck = wks(2, 1)
            lastrow = ThisApp.ActiveWorksheet.UsedRange.RowCount
            ' Trailing blank key cells are trimmed. If the used range ends at row 120 and the last
            ' key is at row 117, lastrow becomes 117.
            If Len(Trim(ThisApp.GetCellValueText(lastrow, col_ndx(2, 1)))) = 0 Then
                For wb_row = lastrow To row_beg(2, 1) Step -1
                    If Len(Trim(ThisApp.GetCellValueText(wb_row, col_ndx(2, 1)))) > 0 Then
                        lastrow = wb_row
                        Exit For
                    End If
                Next

            End If
            ' lgr_col_2 counts every row from row_beg, blank keys included. Index k therefore
            ' always refers to sheet row row_beg + k - 1, and a row with a blank key leaves an
            ' empty entry instead of shifting later rows.
            For wb_row = row_beg(2, 1) To lastrow
                lgr_col_2 += 1
                keyText = Trim(ThisApp.GetCellValueText(wb_row, col_ndx(2, 1)))
                secondCellText = Trim(ThisApp.GetCellValueText(wb_row, col_lgr(2, 1)))
                If Len(keyText) Then
                    targetKeys(lgr_col_2) = keyText
                    targetSeconds(lgr_col_2) = secondCellText
                End If
            Next

            bk.LogStep("Phase 2, Add Indicators")
            bk.LogStep("Z_Analysis")
            StatusLabel.Text = "Z_Analysis"
            sheet_ndx = ThisApp.ActiveWorksheet.Index
            ' A new sheet is inserted before the target sheet. The writes, the sort and the later
            ' Delete act on the active worksheet as a scratch area.
            out_worksheets.AddBefore(out_worksheets(sheet_ndx))
            ' The collected rows are copied into columns A to D. The copy stops at row 1,048,575
            ' at most, and a0_us_rw keeps the last row written.
            For wb_row = 1 To a0_ct
                ThisApp.SetFormattedCell(wb_row, 1, a0(wb_row))
                ThisApp.SetFormattedCell(wb_row, 2, a0_c1(wb_row))
                ThisApp.SetFormattedCell(wb_row, 3, a0_c2(wb_row))
                ThisApp.SetFormattedCell(wb_row, 4, a0_c3(wb_row))
                a0_us_rw = wb_row
                If wb_row >= 1048575 Then
                    Exit For
                End If
            Next

            ' Cells takes zero-based rows and columns, so (0, 0, a0_us_rw - 1, 3) covers sheet
            ' rows 1 to a0_us_rw in columns A to D. SortKey 0 orders by column A ascending, and
            ' whole rows move together, so each key keeps its second key, mark and file name.
            Dim sms1 As SpreadsheetGear.IRange = ThisApp.ActiveWorksheet.Cells(0, 0, a0_us_rw - 1, 3)
            Dim sms As New SpreadsheetGear.SortKey(0, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.Normal)
            sms1.Sort(SpreadsheetGear.SortOrientation.Rows, False, sms)
            ' The sorted arrays are sized to the number of rows written, not to the Phase 1
            ' maximum.
            max_array_item = a0_us_rw
            Dim a0_k1(max_array_item) As String
            Dim a0_k2(max_array_item) As String
            Dim a0_k1_c1(max_array_item) As String
            Dim a0_k1_c2(max_array_item) As String
            For wb_row = 1 To a0_us_rw
                a0_k1(wb_row) = ThisApp.GetCellValueText(wb_row, 1)
                a0_k2(wb_row) = ThisApp.GetCellValueText(wb_row, 2)
                a0_k1_c1(wb_row) = ThisApp.GetCellValueText(wb_row, 3)
                a0_k1_c2(wb_row) = ThisApp.GetCellValueText(wb_row, 4)
            Next

            ' After the read loop, wb_row is a0_us_rw + 1, so the range spans every written row.
            ' EntireColumn removes columns A to D, leaving a blank area for the target list.
            ThisApp.ActiveWorksheet.Cells(0, 0, wb_row - 1, 3).EntireColumn.Delete()
            ' row_ofs turns a list index back into a sheet row; with row_beg 5, index 1 maps to
            ' row 5. Writing that row number into column C lets it travel with its key through the
            ' sort.
            row_ofs = row_beg(2, 1) - 1
            bk.LogStep("Return Item Longest Length Name")
            StatusLabel.Text = "Continued Analysis"
            For wb_row = 1 To lgr_col_2
                ThisApp.SetFormattedCell(wb_row, 1, targetKeys(wb_row))
                ThisApp.SetFormattedCell(wb_row, 2, targetSeconds(wb_row))
                ThisApp(wb_row, 3) = wb_row + row_ofs
            Next

            ' Sorts columns A to C by column A, so sortedTargetKeys ascends in the same order as
            ' a0_k1, which the forward-only key search depends on.
            Dim srms1 As SpreadsheetGear.IRange = ThisApp.ActiveWorksheet.Cells(0, 0, lgr_col_2 - 1, 2)
            srms1.Sort(SpreadsheetGear.SortOrientation.Rows, False, sms)

            bk.LogStep("Add Synthetic List")
            Dim sortedTargetKeys(lgr_col_2) As String
            Dim sortedTargetSeconds(lgr_col_2) As String
            Dim matchedMarks(lgr_col_2) As String
            Dim matchedFileNames(lgr_col_2) As String
            Dim targetRows(lgr_col_2) As Single
            Dim secondKeyMatched(lgr_col_2) As Short
            Dim isRepeat(lgr_col_2) As Short
            For wb_row = 1 To lgr_col_2
                sortedTargetKeys(wb_row) = ThisApp.GetCellValueText(wb_row, 1)
                sortedTargetSeconds(wb_row) = ThisApp.GetCellValueText(wb_row, 2)
                targetRows(wb_row) = ThisApp(wb_row, 3)
            Next

            ' The scratch sheet is deleted only after its sorted contents are copied. The target
            ' sheet is then made active again so that all later writes land on it.
            out_worksheets(ThisApp.ActiveWorksheet.Name).Delete()
            ThisApp.ActiveWorksheet = out_worksheets(wks(2, 1))
            Dim searchStart As Single = 1
            Dim matchedCount As Single = 0
            Dim secondMatchCount As Single = 0
            Dim repeatCount As Single = 0
            Dim defaultedCount As Single = 0
            Dim foundMatch As Short
            ' Both lists are sorted ascending by key, so each search starts at the last match
            ' (searchStart) instead of row 1. searchStart keeps the matched index, not one past it, so a
            ' repeated target key matches the same source row again.
            For wb_row = 1 To lgr_col_2
                foundMatch = 0
                For ndx_i = searchStart To a0_us_rw
                    Application.DoEvents()
                    ' Both keys were trimmed when collected, so surrounding spaces do not block a
                    ' match.
                    If sortedTargetKeys(wb_row) = a0_k1(ndx_i) Then
                        StatusLabel.Text = "Match Summary Data " & Format(wb_row, "#,##0") & " of " & Format(lgr_col_2, "#,##0") & " - " & Format(wb_row / lgr_col_2, "0%")
                        matchedMarks(wb_row) = a0_k1_c1(ndx_i)
                        matchedFileNames(wb_row) = a0_k1_c2(ndx_i)
                        foundMatch = 1
                        searchStart = ndx_i
                        matchedCount += 1
                        Exit For
                    End If
                Next

                ' A row that fails the key match gets one full scan on the second column. A hit
                ' there is counted in secondMatchCount and marked "*" below.
                If foundMatch = 0 Then
                    ' The second-key search restarts at 1 and leaves searchStart alone, because
                    ' neither second-key list is in sorted order.
                    For ndx_j = 1 To a0_us_rw
                        If sortedTargetSeconds(wb_row) = a0_k2(ndx_j) Then
                            matchedMarks(wb_row) = a0_k1_c1(ndx_j)
                            matchedFileNames(wb_row) = a0_k1_c2(ndx_j)
                            secondKeyMatched(wb_row) = 1
                            foundMatch = 1
                            matchedCount += 1
                            secondMatchCount += 1
                            Exit For
                        End If
                    Next

                End If

                ' After sorting, equal keys sit next to each other, so only the repeats are
                ' flagged and the first occurrence is not. Keys A, A, A give flags 0, 1, 1 and
                ' repeatCount = 2.
                If Len(sortedTargetKeys(wb_row)) And wb_row > 1 Then
                    If sortedTargetKeys(wb_row) = sortedTargetKeys(wb_row - 1) Then
                        isRepeat(wb_row) = 1
                        repeatCount += 1
                    End If
                End If

            Next

            bk.LogStep("More Summary Data")
            For wb_row = 1 To lgr_col_2
                Application.DoEvents()
                ' Only matched rows get marks. Unmatched rows get default_val and are counted in
                ' defaultedCount.
                If Len(matchedMarks(wb_row)) Then
                    StatusLabel.Text = "Output Summary Data " & Format(wb_row, "#,##0") & " of " & Format(lgr_col_2, "#,##0") & " - " & Format(wb_row / lgr_col_2, "0%")
                    ' targetRows holds the sheet row saved before sorting, so each mark lands on
                    ' the row its key came from, whatever its place in the sorted list.
                    ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1), matchedMarks(wb_row))
                    If last_lgr = "INITIAL DATA" Then
                        ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1) + 2, matchedFileNames(wb_row))
                    End If

                    If secondKeyMatched(wb_row) = 1 Then
                        ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1) + 1, "*")
                    End If

                    ' A duplicate row that is already flagged "*" reads "*, Duplicates"; one
                    ' without a flag reads "DUPLICATES".
                    If isRepeat(wb_row) = 1 Then
                        If Len(ThisApp.GetCellValueText(targetRows(wb_row), col_out(2, 1) + 1)) = 0 Then
                            ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1) + 1, "DUPLICATES")
                        Else
                            ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1) + 1, ThisApp.GetCellValueText(targetRows(wb_row), col_out(2, 1) + 1) & ", Duplicates")
                        End If
                    End If
                Else
                    ' A key that matched a source row whose mark was emptied in Phase 1 also ends
                    ' up here, because the test is on the mark text and not on foundMatch.
                    ThisApp.SetFormattedCell(targetRows(wb_row), col_out(2, 1), default_val)
                    defaultedCount += 1
                    ' Any default value other than the text "00100" sets ErrorFlag once for each
                    ' defaulted row.
                    If default_val <> "00100" Then
                        ConfigFileLoader.ErrorFlag = 1
                    End If
                End If
            Next

            StatusLabel.Text = "SYNTHETIC COMPONENT - Not Found"
            Beep()
            bk.LogStep("Extra Summary Data")
            bk.Finish()
            ' The footer starts from the last row with text in the output column. If the last mark
            ' is at row 300, wb_row becomes 301 and the first label goes at row 302, leaving one
            ' blank row.
            wb_row = ThisApp.ActiveWorksheet.UsedRange.RowCount
            For ndx_i = wb_row To 1 Step -1
                If Len(ThisApp.GetCellValueText(ndx_i, col_out(2, 1))) Then
                    wb_row = ndx_i + 1
                    Exit For
                End If
            Next

            ThisApp.SetFormattedCell(wb_row + 1, col_out(2, 1) - 1, "TOTAL COMPONENTS ADDED:")
            ThisApp.SetFormattedCell(wb_row + 2, col_out(2, 1) - 1, "TOTAL DATA POINTS FILLED:")
            ThisApp.SetFormattedCell(wb_row + 3, col_out(2, 1) - 1, "TOTAL POINTS PROCESSED:")
            ThisApp.SetFormattedCell(wb_row + 4, col_out(2, 1) - 1, "DUPLICATED PARTS:")
            ThisApp.SetFormattedCell(wb_row + 5, col_out(2, 1) - 1, "DUPLICATED PARTS FOUND:")
            ThisApp.SetFormattedCell(wb_row + 5, col_out(2, 1) + 1, "Per Analysis Program Duplicated Parts By Column D")
            ThisApp.SetFormattedCell(wb_row + 6, col_out(2, 1) + 1, "Per Analysis Program Duplicated Parts By Column D")
            ThisApp.SelectRange(wb_row + 1 - 1, col_out(2, 1) - 1, wb_row + 6 - 1, col_out(2, 1) - 1)
            ThisApp.ApplyAlignment(SpreadsheetGear.HAlign.Right, False, SpreadsheetGear.VAlign.Center, 0)
            ' Labels sit one column left of the output column, and values sit in the output column
            ' on the same rows.
            ThisApp(wb_row + 1, col_out(2, 1)) = defaultedCount
            ThisApp(wb_row + 2, col_out(2, 1)) = lgr_col_2
            If lgr_col_2 > 0 Then
                ' The ratio is guarded against zero rows. With 25 defaulted rows out of 200, it
                ' stores 0.125, which the format below shows as 12.50%.
                ThisApp(wb_row + 3, col_out(2, 1)) = defaultedCount / lgr_col_2
            End If
            If secondMatchCount > 0 Then
                ThisApp(wb_row + 4, col_out(2, 1)) = secondMatchCount
            End If
            ' Range takes zero-based indexes, so (wb_row, col_out - 1) is the 1-based cell at row
            ' wb_row + 1 in the output column, the value cells of the footer.
            ThisApp.ActiveWorksheet.Range(wb_row + 1 - 1, col_out(2, 1) - 1, wb_row + 2 - 1, col_out(2, 1) - 1).NumberFormat = "#,##0"
            ThisApp.ActiveWorksheet.Range(wb_row + 3 - 1, col_out(2, 1) - 1, wb_row + 3 - 1, col_out(2, 1) - 1).NumberFormat = "#,##0.00%"
            ThisApp.ActiveWorksheet.Range(wb_row + 4 - 1, col_out(2, 1) - 1, wb_row + 4 - 1, col_out(2, 1) - 1).NumberFormat = "#,##0"

            Dim runFinished As DateTime = Now
            Dim elapsed As TimeSpan = runFinished.Subtract(runStarted)
            ' Hours and Minutes are the parts of the elapsed time, not totals. A run of 65 minutes
            ' writes 1 and 5.
            ThisApp.SetFormattedCell(wb_row + 5, col_out(2, 1), elapsed.Hours.ToString("#,##0"))
            If Len(ThisApp.GetCellValueText(wb_row + 5, col_out(2, 1))) = 0 Then
                ThisApp(wb_row + 5, col_out(2, 1)) = 0.0
            End If

            ThisApp.SetFormattedCell(wb_row + 6, col_out(2, 1), elapsed.Minutes.ToString("#,##0"))
            If Len(ThisApp.GetCellValueText(wb_row + 6, col_out(2, 1))) = 0 Then
                ThisApp(wb_row + 6, col_out(2, 1)) = 0.0
            End If

            ' The optional duplicate-count and cleared-mark rows follow the elapsed-time rows and
            ' are added only when their count is above zero. When there are no repeats, the
            ' cleared-mark count moves up to wb_row + 7.
            footer_d = wb_row + 6
            If repeatCount > 0 Then
                footer_d += 1
                ThisApp(footer_d, col_out(2, 1)) = repeatCount
                ThisApp.ActiveWorksheet.Range(footer_d - 1, col_out(2, 1) - 1, footer_d - 1, col_out(2, 1) - 1).NumberFormat = "#,##0"
                ThisApp.SetFormattedCell(footer_d, col_out(2, 1) - 1, "DUPLICATES BY COLUMN G:")
                ThisApp.SelectRange(footer_d, col_out(2, 1), footer_d, col_out(2, 1))
                ThisApp.ApplyAlignment(SpreadsheetGear.HAlign.Right, False, SpreadsheetGear.VAlign.Center, 0)
            End If

            If blank_ct > 0 Then
                footer_d += 1
                ThisApp(footer_d, col_out(2, 1)) = blank_ct
                ThisApp.ActiveWorksheet.Range(footer_d - 1, col_out(2, 1) - 1, footer_d - 1, col_out(2, 1) - 1).NumberFormat = "#,##0"
                ThisApp.SetFormattedCell(footer_d, col_out(2, 1) - 1, "MATCHED SUMMARY DATA:")
                ThisApp.SelectRange(footer_d, col_out(2, 1), footer_d, col_out(2, 1))
                ThisApp.ApplyAlignment(SpreadsheetGear.HAlign.Right, False, SpreadsheetGear.VAlign.Center, 0)
            End If

            ' Selects the cell just below the fixed footer rows in the output column.
            ThisApp.ActivateCell(wb_row + 8, col_out(2, 1))
            ' The final calculation setting after this block runs only when no target sheet name
            ' was given, or the target workbook has no sheet of that name.
            Exit Sub
        End If
        workbookSet.Calculation = SpreadsheetGear.Calculation.Manual

        Exit Sub
err_button4_Click:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub


End Class
