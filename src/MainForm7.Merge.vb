' Copies values from one or more source worksheets into a target worksheet by matching a name
' column. The active sheet serves as a settings form: rows 21 to 50 list each source's path,
' sheet, name, code and value columns and first row, and rows 4 to 15 hold target settings found
' by labels in column 1. Source rows with a non-blank value are gathered into parallel arrays.
' Sources and target names are each sorted on a scratch sheet, then a forward merge writes every
' matched value and file part back to the target row it came from.
Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub MergeButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportMenuItem.Click
        ' Every error jumps to L1, which sets the flag and resumes at the statement after the
        ' failing one, so a failed step does not stop the merge and later steps run with whatever
        ' state is left.
        On Error GoTo L1
        Dim ISD As Short
        Dim f As Single
        Dim d, S1, G, ROW_CNO, MaxRC, fa, S2, WS3, G4 As Single
        Dim x, targetPathRow, targetSheetRow, targetKeyRow, targetCodeRow, ColCount, targetFirstRow, targetValueRow, defaultRow, startSheetRow, LSH, WT, xrow, Matches, Nombre As Integer
        Dim Ways, RowBar, RowNumber, S3 As Short
        Dim Values As Double
        Dim b, String22, wsname, area1, wbName, CS3, CGroup, xName, value1, Ws, Ws2, wsMenu As String
        Dim sourcePaths(), sourceNames(), sourceCodes(), sourceCellValues(), sourceFileParts(), targetNames(), targetCodes() As String
        Dim ARR(), ARR4(), ARR5(), Arr1(), matchedValues(), matchedFileParts() As String
        Dim arr6() As Single
        Dim CSheetH(,) As String
        Dim col1(,), arrFCol(,), RFirst(,), CCol(,) As Integer
        Dim wbMenu, book1 As SpreadsheetGear.IWorkbook
        Dim sets, Sheets As SpreadsheetGear.IWorksheets
        Dim esets, BookSet As SpreadsheetGear.IWorkbookSet
        Dim Ato As SpreadsheetGear.SortKey
        Dim ActiveBook As SpreadsheetGear.IWorkbook = SheetView().ActiveWorkbook
        Dim ews As SpreadsheetGear.IWorksheets = ActiveBook.Worksheets
        Dim ei As SpreadsheetGear.IWorksheetWindowInfo = SheetView().ActiveWorksheetWindowInfo
        Dim InitialSet As SpreadsheetGear.IWorkbookSet = SheetView().ActiveWorkbookSet
        ' Capacity for source entries gathered from all sources together, because fa keeps
        ' counting across every source.
        MaxRC = 1500000
        ReDim sourceNames(0 To MaxRC), sourceCodes(0 To MaxRC)
        ReDim sourceCellValues(0 To MaxRC), sourceFileParts(0 To MaxRC)
        ' Settings rows 21 to 50 give at most 30 sources, so ISD never passes 30 and the
        ' per-source arrays are indexed 1 to ColCount. Row 1 of each two-row array is for sources
        ' and row 2 for the target.
        ColCount = 30
        ReDim sourcePaths(ColCount), CSheetH(2, ColCount), col1(2, ColCount)
        ReDim arrFCol(2, ColCount), RFirst(2, ColCount), CCol(2, ColCount)
        d = 0
        b = ""
        d = 21
        Do
            ' A non-zero Len counts as True, so only rows with a path in column 2 make a source
            ' entry, and blank rows leave no gap in the indices.
            If Len(SheetView().CellText(d, 2)) Then
                ISD = ISD + 1 : sourcePaths(ISD) = SheetView().CellText(d, 2)
                CSheetH(1, ISD) = SheetView().CellText(d, 3)
                ' Text whose Val is 0 is taken as a column letter and converted to a 1-based
                ' number. "C" gives Range("C1").Column = 2, plus 1 = 3. Numeric text such as "3"
                ' is read directly as the column number.
                If Len(SheetView().CellText(d, 4)) > 0 And Val(SheetView().CellText(d, 4)) = 0 Then
                    b = SheetView().CellText(d, 4)
                    If Len(b) Then
                        col1(1, ISD) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
                    End If
                Else
                    col1(1, ISD) = SheetView()(d, 4)
                End If
                If Len(SheetView().CellText(d, 5)) > 0 And Val(SheetView().CellText(d, 5)) = 0 Then
                    b = SheetView().CellText(d, 5)
                    If Len(b) Then
                        arrFCol(1, ISD) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
                    End If
                Else
                    arrFCol(1, ISD) = SheetView()(d, 5)
                End If
                If Len(SheetView().CellText(d, 7)) > 0 And Val(SheetView().CellText(d, 7)) = 0 Then
                    b = SheetView().CellText(d, 7)
                    If Len(b) Then
                        CCol(1, ISD) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
                    End If
                Else
                    CCol(1, ISD) = SheetView()(d, 7)
                End If
                ' RFirst is the first data row to read on that source's sheet.
                RFirst(1, ISD) = SheetView()(d, 6)
            End If
            d = d + 1
        Loop Until d > 50
        ' LSH is the number of sources found and bounds the gathering loop.
        LSH = ISD
        targetPathRow = 0 : targetSheetRow = 0 : targetKeyRow = 0 : targetCodeRow = 0 : targetFirstRow = 0 : targetValueRow = 0 : defaultRow = 0
        WT = 0 : CGroup = "" : startSheetRow = 0
        String22 = ""
        d = 4
        ' Each label is matched anywhere in the column 1 text of rows 4 to 15. A later row with
        ' the same label replaces the earlier row, and a label that is never found leaves its row
        ' variable at 0.
        Do
            String22 = SheetView().CellText(d, 1)
            If InStr(String22, StringTable.GetString(1771065842)) <> 0 Then targetPathRow = d
            If InStr(String22, StringTable.GetString(1771080946)) <> 0 Then targetSheetRow = d
            If InStr(String22, StringTable.GetString(1771065794)) <> 0 Then targetKeyRow = d
            If InStr(String22, StringTable.GetString(1771065814)) <> 0 Then targetCodeRow = d
            If InStr(String22, StringTable.GetString(1771065638)) <> 0 Then targetFirstRow = d
            If InStr(String22, StringTable.GetString(1771065600)) <> 0 Then targetValueRow = d
            If InStr(String22, StringTable.GetString(1771065622)) <> 0 Then defaultRow = d
            If InStr(String22, StringTable.GetString(1771175070)) <> 0 Then
                If Len(SheetView().CellText(d, 2)) > 0 And Val(SheetView().CellText(d, 2)) = 0 Then
                    b = SheetView().CellText(d, 2)
                    If Len(b) Then
                        Matches = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
                    End If
                Else
                    Nombre = d
                    WT = SheetView()(d, 2)
                End If
            End If
            ' CGroup is trimmed and upper-cased here so that the later comparison that decides
            ' whether file parts are kept ignores spacing and letter case in the setting.
            If InStr(String22, StringTable.GetString(1771065677)) <> 0 Then Nombre = d : CGroup = UCase(Trim(SheetView().CellText(d, 2)))
            If InStr(String22, StringTable.GetString(1771065684)) <> 0 Then startSheetRow = d : Values = SheetView()(d, 2)
            d = d + 1
        Loop Until d > 15
        ' With no separate code-row label, the code column setting is read from the key row.
        If targetCodeRow <= 0 Then targetCodeRow = targetKeyRow
        wbName = SheetView().CellText(targetPathRow, 2)
        CSheetH(2, 1) = SheetView().CellText(targetSheetRow, 2)
        If Len(SheetView().CellText(targetKeyRow, 2)) > 0 And Val(SheetView().CellText(targetKeyRow, 2)) = 0 Then
            b = SheetView().CellText(targetKeyRow, 2)
            If Len(b) Then
                col1(2, 1) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
            End If
        Else
            col1(2, 1) = SheetView()(targetKeyRow, 2)
        End If
        If Len(SheetView().CellText(targetCodeRow, 2)) > 0 And Val(SheetView().CellText(targetCodeRow, 2)) = 0 Then
            b = SheetView().CellText(targetCodeRow, 2)
            If Len(b) Then
                arrFCol(2, 1) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
            End If
        Else
            arrFCol(2, 1) = SheetView()(targetCodeRow, 2)
            ' A numeric code column of 0 falls back to the key column, so codes then repeat the
            ' names.
            If arrFCol(2, 1) = 0 Then arrFCol(2, 1) = col1(2, 1)
        End If
        If Len(SheetView().CellText(targetValueRow, 2)) > 0 And Val(SheetView().CellText(targetValueRow, 2)) = 0 Then
            b = SheetView().CellText(targetValueRow, 2)
            If Len(b) Then
                CCol(2, 1) = SheetView().ActiveWorksheet.Range(b & 1).Column + 1
            End If
        Else
            CCol(2, 1) = SheetView()(targetValueRow, 2)
        End If
        RFirst(2, 1) = SheetView()(targetFirstRow, 2)
        ' A missing or zero first-row setting means data starts at row 2.
        If RFirst(2, 1) = 0 Then RFirst(2, 1) = 2
        CS3 = SheetView().CellText(defaultRow, 2)
        ' Resets the two result cells at the startSheetRow row and the row below it before the merge.
        SheetView()(startSheetRow, 2) = 0 : SheetView()(startSheetRow + 1, 2) = 0
        x = 0 : area1 = ""
        wsname = "" : S1 = 0 : Ways = 0 : S2 = 0 : fa = 0
        RowBar = 0 : value1 = "" : xName = "" : G = 0
        wbMenu = SheetView().ActiveWorkbook
        sets = wbMenu.Worksheets
        ei = SheetView().ActiveWorksheetWindowInfo
        esets = SheetView().ActiveWorkbookSet
        ' The lock is held across the source loop. Because errors resume at the next statement,
        ' ReleaseLock below is still reached.
        SheetView().GetLock()
        ' A workbook is loaded only when the path differs from the previous row's path, so
        ' consecutive rows for one file share it. A missing file leaves the previous workbook in
        ' use. A source whose sheet is not in its workbook is skipped.
        For x = 1 To LSH
            If Len(sourcePaths(x)) > 0 Then
                wsMenu = sourcePaths(x)
                wsname = sourcePaths(x)
                If x >= 2 Then
                    If sourcePaths(x) <> sourcePaths(x - 1) Then
                        ' The workbook is loaded only when the file exists. Otherwise wbMenu keeps
                        ' the previously loaded workbook, or the settings workbook for the first
                        ' source.
                        If ReportBuilder.FileOrDirectoryExists(sourcePaths(x)) Then wbMenu = SpreadsheetGear.Factory.GetWorkbook(sourcePaths(x))
                    End If
                ElseIf x = 1 Then
                    If ReportBuilder.FileOrDirectoryExists(sourcePaths(x)) Then wbMenu = SpreadsheetGear.Factory.GetWorkbook(sourcePaths(x))
                End If
                If ReportBuilder.FileOrDirectoryExists(sourcePaths(x)) Then
                    esets.Calculation = SpreadsheetGear.Calculation.Manual
                    esets.Calculation = SpreadsheetGear.Calculation.Automatic
                    sets = wbMenu.Worksheets
                    ' Making the source workbook active is what lets the CellText reads below read
                    ' from it.
                    SheetView().ActiveWorkbook = wbMenu
                End If
                ' Scans backwards for the last separator character from StringTable. area1 becomes
                ' the text after it. A separator at position 10 of a 20-character path leaves the
                ' last 10 characters. With no separator, Ways stays 0 and area1 is the whole path.
                Ways = 0
                S1 = Len(wsname)
                Do Until S1 < 1
                    If Mid(wsname, S1, 1) = StringTable.GetString(1771165662) Then
                        Ways = S1 : Exit Do
                    End If
                    S1 = S1 - 1
                Loop
                area1 = Strings.Right(wsname, Len(wsname) - Ways)
                ' A sheet lookup that returns Nothing skips this source, so its rows add no
                ' entries.
                If Len(CSheetH(1, x)) AndAlso sets(CSheetH(1, x)) IsNot Nothing Then
                    SheetView().ActiveWorksheet = sets(CSheetH(1, x))
                    ' The used range's row count is taken as the last row to read.
                    S2 = SheetView().ActiveWorksheet.UsedRange.RowCount
                    RowBar = 0
                    ' fa runs across all sources, so sourceNames, sourceCodes, sourceCellValues and sourceFileParts hold every
                    ' source's entries back to back from index 1.
                    For d = RFirst(1, x) To S2
                        ' DoEvents keeps the form responsive during long reads, but it also lets
                        ' other UI events run mid-merge.
                        Application.DoEvents()
                        value1 = Trim(SheetView().CellText(d, CCol(1, x)))
                        ' Rows with a blank value cell are not gathered, so fa counts only rows
                        ' that carry a value.
                        If Len(value1) Then
                            fa = fa + 1
                            ' The name is read through the indexer and the code as displayed text.
                            ' Both are trimmed so that sorting and matching ignore stray spaces.
                            sourceNames(fa) = Trim(SheetView()(d, col1(1, x)))
                            sourceCodes(fa) = Trim(SheetView().CellText(d, arrFCol(1, x)))
                            If RowBar = 1 Then
                                xName = "" : G = 0
                                If Strings.Left(xName, 1) = StringTable.GetString(1771162482) Then
                                    G = 1
                                    Do
                                        Dim NameLen As Integer = Len(xName)
                                        xName = Strings.Right(xName, NameLen - 1)
                                        If Strings.Left(xName, 1) <> StringTable.GetString(1771162482) Then Exit Do
                                        G = G + 1
                                        If G > 20 Then Exit Do
                                    Loop
                                End If
                                If Len(xName) Then sourceNames(fa) = xName
                            End If
                            If Len(sourceCellValues(fa)) = 0 Then
                                sourceCellValues(fa) = Trim(SheetView().CellText(d, CCol(1, x)))
                                ' sourceFileParts gets the file part only when the group setting matches.
                                ' Otherwise it stays blank.
                                If CGroup = StringTable.GetString(1771174005) Then sourceFileParts(fa) = area1
                            End If
                        End If
                    Next d
                End If
            End If
        Next x
        SheetView().ReleaseLock()
        ' If the target file does not exist, the workbook made active during the source loop stays
        ' active, and the lookups below run against it.
        If ReportBuilder.FileOrDirectoryExists(wbName) Then SheetView().OpenWorkbook(wbName, ReportBuilder.LoadedBook)
        book1 = SheetView().ActiveWorkbook
        Sheets = book1.Worksheets
        ei = SheetView().ActiveWorksheetWindowInfo
        BookSet = SheetView().ActiveWorkbookSet
        BookSet.Calculation = SpreadsheetGear.Calculation.Manual
        BookSet.Calculation = SpreadsheetGear.Calculation.Automatic
        ' The target sheet is selected by name before the existence check below. A failed lookup
        ' falls through to the error handler.
        SheetView().ActiveWorksheet = book1.Worksheets(CSheetH(2, 1))
        ReDim targetNames(0 To MaxRC), targetCodes(0 To MaxRC)
        Ws = ""
        Ws2 = ""
        xrow = 0
        RowNumber = 0
        WS3 = 0
        ROW_CNO = 0
        S1 = 1
        If Len(CSheetH(2, 1)) AndAlso Sheets(CSheetH(2, 1)) IsNot Nothing Then
            wsMenu = CSheetH(2, 1)
            S2 = SheetView().ActiveWorksheet.UsedRange.RowCount
            Dim w As SpreadsheetGear.IRange
            Dim ARR3() As String
            Dim RowOffset As Short
            Dim wr As SpreadsheetGear.IRange
            Dim ZD2() As String
            ' ROW_CNO advances for every row, blank names included. Index d therefore always
            ' stands for sheet row RFirst + d - 1, and a blank row leaves an empty slot.
            For d = RFirst(2, 1) To S2
                ROW_CNO = ROW_CNO + 1
                Ws = Trim(SheetView().CellText(d, col1(2, 1)))
                Ws2 = Trim(SheetView().CellText(d, arrFCol(2, 1)))
                If Len(Ws) Then
                    targetNames(ROW_CNO) = Ws
                    targetCodes(ROW_CNO) = Ws2
                End If
            Next
            S3 = SheetView().ActiveWorksheet.Index
            ' A scratch sheet is inserted before the target. The rename then uses the index the
            ' target held before the insertion.
            Sheets.AddBefore(Sheets(S3))
            SheetView().RenameSheet(S3, StringTable.GetString(1771066037))
            ' Columns 1 to 4 of the scratch sheet get name, code, value and file part for each
            ' gathered source entry. f ends equal to fa.
            For d = 1 To fa
                SheetView().SetCellValue(d, 1, sourceNames(d))
                SheetView().SetCellValue(d, 2, sourceCodes(d))
                SheetView().SetCellValue(d, 3, sourceCellValues(d))
                SheetView().SetCellValue(d, 4, sourceFileParts(d))
                f = d
            Next
            ' With SheetView's 1-based indices, the zero-based range rows 0 to f-1 and columns 0
            ' to 3 covers exactly the f rows written. Sorting on key 0 orders them by name, with
            ' no header row.
            w = SheetView().ActiveWorksheet.Cells(0, 0, f - 1, 3)
            Ato = New SpreadsheetGear.SortKey(0, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.Normal)
            w.Sort(SpreadsheetGear.SortOrientation.Rows, False, Ato)
            MaxRC = f
            ' Arrays are resized to the number of gathered entries, and the sorted rows are read
            ' back. ARR holds the names, ARR4 the values and ARR5 the file parts.
            ReDim ARR(0 To MaxRC), ARR3(0 To MaxRC), ARR4(0 To MaxRC), ARR5(0 To MaxRC)
            For d = 1 To f
                ARR(d) = SheetView().CellText(d, 1)
                ARR3(d) = SheetView().CellText(d, 2)
                ARR4(d) = SheetView().CellText(d, 3)
                ARR5(d) = SheetView().CellText(d, 4)
            Next
            ' Columns A to D are cleared entirely so the target list can be written into the same
            ' cells without leftover source data.
            SheetView().ActiveWorksheet.Cells(0, 0, d - 1, 3).EntireColumn.Delete()
            RowOffset = RFirst(2, 1) - 1
            For d = 1 To ROW_CNO
                SheetView().SetCellValue(d, 1, targetNames(d))
                SheetView().SetCellValue(d, 2, targetCodes(d))
                ' Column 3 stores the original sheet row so that each name still knows its row
                ' after sorting. With RFirst 5, RowOffset is 4 and entry 1 maps to row 5.
                SheetView()(d, 3) = d + RowOffset
            Next
            ' Sorting on the same key as the source list puts both lists in the same order, which
            ' the forward search below relies on.
            wr = SheetView().ActiveWorksheet.Cells(0, 0, ROW_CNO - 1, 2)
            wr.Sort(SpreadsheetGear.SortOrientation.Rows, False, Ato)
            ReDim Arr1(0 To ROW_CNO), ZD2(0 To ROW_CNO), matchedValues(0 To ROW_CNO), matchedFileParts(0 To ROW_CNO)
            ReDim arr6(0 To ROW_CNO)
            For d = 1 To ROW_CNO
                Arr1(d) = SheetView().CellText(d, 1)
                ZD2(d) = SheetView().CellText(d, 2)
                arr6(d) = SheetView()(d, 3)
            Next
            ' Writes from here on go to the real target sheet. The scratch sheet keeps the sorted
            ' target list.
            SheetView().ActiveWorksheet = Sheets(CSheetH(2, 1))
            ' Both lists are sorted with the same key, so each search starts at the previous match
            ' instead of at 1. G4 is not moved past a match, so repeated target names all take the
            ' same source entry. Names with no match leave matchedValues blank.
            G4 = 1
            For d = 1 To ROW_CNO
                For S1 = G4 To fa
                    Application.DoEvents()
                    If Arr1(d) = ARR(S1) Then
                        matchedValues(d) = ARR4(S1)
                        matchedFileParts(d) = ARR5(S1)
                        G4 = S1 : Exit For
                    End If
                Next
            Next
            For d = 1 To ROW_CNO
                Application.DoEvents()
                ' Only target rows that found a match with a non-blank value are written, so
                ' unmatched rows keep their existing cells.
                If Len(matchedValues(d)) Then
                    ' The value goes to the target value column of the stored row, and the file
                    ' part goes two columns to its right. With arr6 = 7 and value column 5, these
                    ' are cells (7, 5) and (7, 7).
                    SheetView().SetCellValue(CInt(arr6(d)), CCol(2, 1), matchedValues(d))
                    SheetView().SetCellValue(CInt(arr6(d)), CCol(2, 1) + 2, matchedFileParts(d))
                End If
            Next
            ' Leaving here skips the fallback below, which runs only when no target sheet was
            ' found.
            Exit Sub
        End If
        ' Reached only when no target sheet name was given, or the target workbook has no sheet
        ' of that name.
        InitialSet.Calculation = SpreadsheetGear.Calculation.Manual
        Exit Sub
L1:
        ' The flag stays set after the handler resumes, so callers can tell that some step failed.
        ConfigFileLoader.ErrorFlag2 = 1
        Resume Next
    End Sub
End Class
