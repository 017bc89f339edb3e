' Event handlers for the export form that work on the workbook in the Spreadsheet control and on
' settings shared through ReportBuilder and ConfigFileLoader. SaveWorkbook, the two column
' handlers and the zoom handler hold Spreadsheet.GetLock while they work and call ReleaseLock on
' every exit path, including their error labels. Saving builds a suggested name, writes the chosen
' path into two named sheets and saves the workbook in the Excel 97-2003 format. It then derives
' ReportBuilder.FileName and runs the report writers before closing the form. The two column
' handlers find a header row in the first ten rows of column 1 and then add a numeric column or
' insert a status column next to a matched header. Errors caught by On Error handlers set
' ConfigFileLoader.ErrorFlag to 1 instead of being shown, except for a failed save.
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a suggested export name from the period combo and the report name and caption, and
    ''' lets the user pick a path. It stamps that path into two named sheets, saves, and rebuilds
    ''' the report files. Cancel releases the lock and leaves the form open.
    ''' </summary>
    Private Sub SaveWorkbook(ByVal sender As Object, ByVal e As EventArgs)
        ' Until the SaveAs handler is set, any error sets ErrorFlag and resumes at the next
        ' statement, so later steps still run on partly updated state.
        On Error GoTo UnexpectedError
        SaveFileDialog1.Title = StringTable.GetString(1771076454)
        SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath
        Dim sheetIndex As Short
        Dim sheets As IWorksheets
        Dim periodText As String = String.Empty
        Dim baseName As String = String.Empty
        ' Slashes in the period text become hyphens, e.g. a period 1/2 becomes 1-2.
        periodText = GetComboBox1().Text.Replace("/"c, "-"c)
        baseName = Trim(ReportBuilder.ReportName.Replace(StringTable.GetString(1771146851), String.Empty))
        ' The name is base name, a table separator and the period, plus a separator and the
        ' trimmed caption when the caption is not empty. Len works as the condition because any
        ' non-zero length counts as True.
        ReportBuilder.ExportFileName = baseName + StringTable.GetString(1771071520) + periodText
        If Len(ReportBuilder.ReportCaption) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName + StringTable.GetString(1771158102) + Trim(ReportBuilder.ReportCaption)
        End If
        ' Each block below tests for one table string and then edits the name. In this block and
        ' in the backslash block the edit swaps a character instead of removing the tested string.
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771173437)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace("/"c, "-"c)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771172251)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771172251), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771153695)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771153695), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771150234)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771150234), StringTable.GetString(1771071516))
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771150081)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771150081), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771165662)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace("\"c, "_"c)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771146998)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771146998), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771146887)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771146887), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771147204)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771147204), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771146903)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771146903), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771146991)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771146991), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771149919)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771149919), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771146911)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771146911), String.Empty)
        End If
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771160615)) Then
            ReportBuilder.ExportFileName = ReportBuilder.ExportFileName.Replace(StringTable.GetString(1771160615), String.Empty)
        End If
        ' The dialog's FileName is set only when the name lacks this table suffix. Otherwise the
        ' dialog keeps whatever FileName it already had.
        If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771094246)) = 0 Then
            SaveFileDialog1.FileName = ReportBuilder.ExportFileName + StringTable.GetString(1771094246)
        End If
        SaveFileDialog1.Filter = StringTable.GetString(1771077273)
        ' The lock is taken before the dialog and is released on all three exits: cancel, the
        ' normal end and SaveFailed.
        Spreadsheet.GetLock()
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim activeBook As IWorkbook = Spreadsheet.ActiveWorkbook
            sheets = activeBook.Worksheets
            ' The loop counts 1 to SheetCount while the IWorksheets indexer is zero-based, hence
            ' sheetIndex - 1. Each pass leaves that sheet active.
            For sheetIndex = 1 To Spreadsheet.SheetCount
                Spreadsheet.ActiveWorksheet = sheets(sheetIndex - 1)
                If Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771081927) Then
                    Spreadsheet.ActiveWorksheet.Cells(StringTable.GetString(1771077337)).Columns.Hidden = False
                    Spreadsheet.ActiveWorksheet.Cells(StringTable.GetString(1771077333)).Rows.Hidden = False
                End If
            Next
            ' This sheet is chosen by name, and the columns and rows covered by the two table
            ' range addresses are unhidden again.
            Spreadsheet.ActiveWorksheet = sheets(StringTable.GetString(1771094168))
            Spreadsheet.ActiveWorksheet.Cells(StringTable.GetString(1771077337)).Columns.Hidden = False
            Spreadsheet.ActiveWorksheet.Cells(StringTable.GetString(1771077333)).Rows.Hidden = False
            ReportBuilder.ExportFileName = SaveFileDialog1.FileName
            ReportBuilder.SavedFilePath = ReportBuilder.ExportFileName
            ' The prefixed path is written through the wrapper at (5, 1). The merge and wrap act
            ' on zero-based Cells row 4 across columns 0-6. For example, text of 120 characters
            ' exceeds 100 and is merged, while text of 80 characters is left unmerged.
            Spreadsheet.SetCellValue(5, 1, StringTable.GetString(1771077157) + ReportBuilder.SavedFilePath)
            If Len(Spreadsheet.GetCellText(5, 1)) > 100 Then
                Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, 6).Merge()
                Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, 0).WrapText = True
                Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, 0).HorizontalAlignment = HAlign.Left
            End If
            ' The second named sheet gets the same path text at (4, 1). Here the threshold is 150
            ' characters and the merge covers columns 0-10 of zero-based row 3.
            Spreadsheet.ActiveWorksheet = sheets(StringTable.GetString(1771094155))
            Spreadsheet.SetCellValue(4, 1, StringTable.GetString(1771077157) + ReportBuilder.SavedFilePath)
            If Len(Spreadsheet.GetCellText(4, 1)) > 150 Then
                Spreadsheet.ActiveWorksheet.Cells(3, 0, 3, 10).Merge()
                Spreadsheet.ActiveWorksheet.Cells(3, 0, 3, 10).WrapText = True
                Spreadsheet.ActiveWorksheet.Cells(3, 0, 3, 10).HorizontalAlignment = HAlign.Left
            End If
            ' The save and the report rebuild run only when IsValidOutputPath accepts the chosen
            ' name.
            If IsValidOutputPath(SaveFileDialog1.FileName) Then
                Dim savedBook As IWorkbook = Spreadsheet.ActiveWorkbook
                ' SaveAs has its own handler, so a failed save shows the error and stops instead
                ' of resuming into the report steps. The outer handler is restored right after.
                On Error GoTo SaveFailed
                ' FileFormat.Excel8 writes the Excel 97-2003 binary format whatever extension the
                ' user typed.
                savedBook.SaveAs(SaveFileDialog1.FileName, FileFormat.Excel8)
                On Error GoTo UnexpectedError
                ' FileName keeps the part of the export path before the first marker and appends a
                ' table suffix. For example, a marker at position 15 keeps the first 14
                ' characters. Without the marker, the suffix is appended to the whole path.
                If InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771077148)) Then
                    Dim markerPos As Short = InStr(ReportBuilder.ExportFileName, StringTable.GetString(1771077148))
                    ReportBuilder.FileName = Strings.Left(ReportBuilder.ExportFileName, markerPos - 1) + StringTable.GetString(1771152605)
                Else
                    ReportBuilder.FileName = ReportBuilder.ExportFileName + StringTable.GetString(1771152605)
                End If
                ' Each of these four tests looks for one table string and then removes another
                ' table string from FileName.
                If InStr(ReportBuilder.FileName, StringTable.GetString(1771071510)) > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(StringTable.GetString(1771094246), String.Empty)
                End If
                If InStr(ReportBuilder.FileName, StringTable.GetString(1771071590)) > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(StringTable.GetString(1771071607), String.Empty)
                End If
                If InStr(ReportBuilder.FileName, StringTable.GetString(1771071552)) > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(StringTable.GetString(1771071568), String.Empty)
                End If
                If InStr(ReportBuilder.FileName, StringTable.GetString(1771071916)) > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(StringTable.GetString(1771114496), String.Empty)
                End If
                ' DoEvents lets pending window messages run, and Refresh repaints the box at once,
                ' so the saved path shows before the report steps start.
                Application.DoEvents()
                GetTextBox12().Text = ReportBuilder.SavedFilePath
                GetTextBox12().Refresh()
                ' ReportMode is set to 1 after WriteReport2 and before ProcessBlocks, and it stays
                ' 1 when this method returns. WriteReportFile runs between ProcessBlocks and
                ' WriteReport.
                ReportBuilder.WriteReport2()
                ReportBuilder.ReportMode = 1
                ReportBuilder.ProcessBlocks()
                ConfigFileLoader.WriteReportFile()
                ReportBuilder.WriteReport()
            End If
        Else
            ' On cancel the method releases the lock and returns without closing the form or
            ' touching the workbook.
            Spreadsheet.ReleaseLock()
            Exit Sub
        End If
        Spreadsheet.ReleaseLock()
        ' After a confirmed dialog, the form closes and its instance is cleared, even when the
        ' path check failed or a step other than the save raised an error.
        Me.Close()
        SetInstance(Nothing)
        Exit Sub

UnexpectedError:
        ' Resume Next continues with the statement after the one that failed, so the lock is still
        ' released at the normal exit.
        ConfigFileLoader.ErrorFlag = 1
        Resume Next

SaveFailed:
        ' The lock must be released here because this path exits directly. ExportFileName,
        ' SavedFilePath and the path cells have already been changed, and the form stays open.
        ConfigFileLoader.ErrorFlag = 1
        Spreadsheet.ReleaseLock()
        MsgBox(Err.Description)
        Exit Sub
    End Sub

    Private Sub HandleBlankClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub RefreshWorkbook(ByVal sender As Object, ByVal e As EventArgs)
        Spreadsheet.ReloadWorkbook()
    End Sub

    ''' <summary>
    ''' Picks a source file with OpenFileDialog, stores it in TextBox14 and
    ''' ReportBuilder.SourceFilePath, and persists it through WriteReportFile. Any error sets
    ''' ErrorFlag and ends the method.
    ''' </summary>
    Private Sub PickSaveFile(ByVal sender As Object, ByVal e As EventArgs)
        On Error GoTo UnexpectedError
        OpenFileDialog1.FileName = String.Empty
        ' And does not short-circuit, so FileOrDirectoryExists is always called. Combining the
        ' Boolean with Len's Integer gives a non-zero result only when the path exists and the box
        ' is not empty, e.g. True (-1) And 12 = 12, while False (0) And 12 = 0.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.SourceFilePath) And Len(GetTextBox14().Text) Then
            OpenFileDialog1.Title = StringTable.GetString(1771074744)
            OpenFileDialog1.FileName = ReportBuilder.SourceFilePath
        Else
            OpenFileDialog1.Title = StringTable.GetString(1771074760)
        End If
        OpenFileDialog1.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog1.Filter = StringTable.GetString(1771074574)
        ' Cancel leaves the text box, SourceFilePath and the report file unchanged.
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        GetTextBox14().Text = OpenFileDialog1.FileName
        ReportBuilder.SourceFilePath = OpenFileDialog1.FileName
        ConfigFileLoader.WriteReportFile()
        Exit Sub

UnexpectedError:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Adds a numeric column to the right of the last header that contains a table marker. The
    ''' column is filled with numbers parsed from the text that follows another marker in each data
    ''' row.
    ''' </summary>
    Private Sub FormatSummaryRows(ByVal sender As Object, ByVal e As EventArgs)
        On Error GoTo UnexpectedError
        Spreadsheet.GetLock()
        ' Three named sheets are skipped, and the lock is released before this early exit.
        If Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771094155) Or Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771094168) Or Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771081927) Then Spreadsheet.ReleaseLock() : Exit Sub
        Dim rowIndex As Single = 0
        Dim headerRow As Short = 0
        Dim sourceColumn As Short = 0
        Dim columnIndex As Short = 0
        headerRow = 0
        rowIndex = 1
        ' The header row is the first of rows 1-10 whose column 1 contains the marker. If no row
        ' matches, headerRow stays 0.
        Do While rowIndex < 11
            If InStr(Spreadsheet.GetCellText(rowIndex, 1), StringTable.GetString(1771074671)) Then
                headerRow = rowIndex
                Exit Do
            End If
            rowIndex = rowIndex + 1
        Loop
        sourceColumn = 0
        columnIndex = Spreadsheet.ActiveWorksheet.UsedRange.ColumnCount
        ' The scan runs from the rightmost used column leftwards, so the rightmost matching header
        ' wins. ValueColumnMode is raised to 2 only from 0, and HasValueDelimiter is set to 1 but
        ' never cleared here, so it carries over to later calls.
        Do While columnIndex >= 1
            If InStr(UCase(Spreadsheet.GetCellText(headerRow, columnIndex)), StringTable.GetString(1771074685)) Then
                If ReportBuilder.ValueColumnMode = 0 Then ReportBuilder.ValueColumnMode = 2
                If InStr(UCase(Spreadsheet.GetCellText(headerRow, columnIndex)), StringTable.GetString(1771074631)) AndAlso ReportBuilder.HasValueDelimiter = 0 Then ReportBuilder.HasValueDelimiter = 1
                sourceColumn = columnIndex
                Exit Do
            End If
            columnIndex = columnIndex - 1
        Loop
        ' If no header matched, sourceColumn is 0 and the new column is column 1.
        Dim newColumn As Short = sourceColumn + 1
        Spreadsheet.SetCellValue(headerRow, newColumn, StringTable.GetString(1771074647))
        ' These direct Cells calls pass one less than the row and column given to SetCellValue, as
        ' SpreadsheetGear Cells indexes are zero-based.
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, newColumn - 1, headerRow - 1, newColumn - 1).WrapText = True
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, newColumn - 1, headerRow - 1, newColumn - 1).HorizontalAlignment = HAlign.Center
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, newColumn - 1, headerRow - 1, newColumn - 1).Font.Bold = True
        Spreadsheet.SetColumnWidth(newColumn, 1400)
        Dim startPos As Short
        Dim valueText As String = String.Empty
        startPos = 0
        Dim endPos As Short = 0
        For rowIndex = headerRow + 1 To Spreadsheet.ActiveWorksheet.UsedRange.RowCount
            If Len(Spreadsheet.GetCellText(rowIndex, sourceColumn)) > 0 And InStr(Spreadsheet.GetCellText(rowIndex, sourceColumn), StringTable.GetString(1771074981)) > 0 Then
                ' Values are written only when ValueColumnMode is above 1. If the mode was already
                ' 1 on entry it stays 1, and the new column gets only its heading.
                If ReportBuilder.ValueColumnMode > 1 Then
                    If ReportBuilder.HasValueDelimiter > 0 Then
                        ' With a delimiter, Mid starts four characters past the marker's start and
                        ' takes endPos - startPos characters. For example, a marker at 3 and a
                        ' delimiter at 10 read 7 characters from position 7. Val reads only the
                        ' leading number, so trailing text is ignored, and only values above zero
                        ' are written.
                        startPos = InStr(Spreadsheet.GetCellText(rowIndex, sourceColumn), StringTable.GetString(1771074981))
                        endPos = InStr(Spreadsheet.GetCellText(rowIndex, sourceColumn), StringTable.GetString(1771160615))
                        valueText = Mid(Spreadsheet.GetCellText(rowIndex, sourceColumn), startPos + 4, endPos - startPos)
                        If Val(valueText) > 0 Then
                            Spreadsheet()(rowIndex, newColumn) = Val(valueText)
                        End If
                    Else
                        ' Without a delimiter, the length Len - (startPos - 4) runs past the end,
                        ' which Mid clips. For example, a text length of 20 and a marker at 5 give
                        ' characters 9-20. In this branch, zero values are written too.
                        startPos = InStr(Spreadsheet.GetCellText(rowIndex, sourceColumn), StringTable.GetString(1771074981))
                        valueText = Mid(Spreadsheet.GetCellText(rowIndex, sourceColumn), startPos + 4, Len(Spreadsheet.GetCellText(rowIndex, sourceColumn)) - (startPos - 4))
                        Spreadsheet()(rowIndex, newColumn) = Val(valueText)
                    End If
                End If
            End If
        Next
        ' The centering and the number format cover zero-based rows headerRow - 1 through the last
        ' used row of the new column.
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, newColumn - 1, Spreadsheet.ActiveWorksheet.UsedRange.RowCount - 1, newColumn - 1).HorizontalAlignment = HAlign.Center
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, newColumn - 1, Spreadsheet.ActiveWorksheet.UsedRange.RowCount - 1, newColumn - 1).NumberFormat = StringTable.GetString(1771075007)
        ' ValueColumnMode is reset only on the normal path; the error handler leaves it as it was.
        ReportBuilder.ValueColumnMode = 0
        Spreadsheet.ReleaseLock()
        Exit Sub

UnexpectedError:
        ConfigFileLoader.ErrorFlag = 1
        Spreadsheet.ReleaseLock()
    End Sub

    ''' <summary>
    ''' Inserts a column before the first header that matches a table marker, on two named sheets
    ''' only. Each data row gets one of two table strings, chosen by markers found in up to four
    ''' columns to the left.
    ''' </summary>
    Private Sub InsertStatusColumn(ByVal sender As Object, ByVal e As EventArgs)
        On Error GoTo UnexpectedError
        Dim columnIndex As Short
        Dim insertColumn As Short
        Spreadsheet.GetLock()
        ' Only these two named sheets proceed; on any other sheet the lock is released and the
        ' method returns.
        If Spreadsheet.ActiveWorksheet.Name <> StringTable.GetString(1771093352) And Spreadsheet.ActiveWorksheet.Name <> StringTable.GetString(1771090597) Then Spreadsheet.ReleaseLock() : Exit Sub
        Dim rowIndex As Single = 0
        columnIndex = 0
        Dim headerRow As Short = 0
        rowIndex = 1
        Do While rowIndex < 11
            If InStr(Spreadsheet.GetCellText(rowIndex, 1), StringTable.GetString(1771074671)) Then
                headerRow = rowIndex
                Exit Do
            End If
            rowIndex = rowIndex + 1
        Loop
        Dim statusColumn As Short
        Dim keyColumn As Short = 0
        ' The left-to-right scan stops at the insert marker, so keyColumn and StatusColumnIndex
        ' come only from columns up to that one. StatusColumnIndex is shared and not cleared here,
        ' so a value set by an earlier call remains.
        For columnIndex = 1 To Spreadsheet.ActiveWorksheet.UsedRange.ColumnCount
            If InStr(UCase(Spreadsheet.GetCellText(headerRow, columnIndex)), StringTable.GetString(1771093365)) Then keyColumn = columnIndex
            If InStr(UCase(Spreadsheet.GetCellText(headerRow, columnIndex)), StringTable.GetString(1771074954)) Then ReportBuilder.StatusColumnIndex = columnIndex
            If InStr(UCase(Spreadsheet.GetCellText(headerRow, columnIndex)), StringTable.GetString(1771074969)) Then
                insertColumn = columnIndex
                Exit For
            End If
        Next
        ' Inserting at zero-based insertColumn - 1 shifts the matched column one place right, and
        ' the new blank column takes over its index. That is why statusColumn = insertColumn names
        ' the new column.
        If insertColumn <> 0 Then
            Spreadsheet.ActiveWorksheet.Range(0, insertColumn - 1, 0, insertColumn - 1).EntireColumn.Insert()
            Spreadsheet.SetColumnWidth(insertColumn, 2500)
        End If
        statusColumn = insertColumn
        Spreadsheet.SetCellValue(headerRow, statusColumn, StringTable.GetString(1771074966))
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, statusColumn - 1, headerRow - 1, statusColumn - 1).WrapText = True
        Spreadsheet.ActiveWorksheet.Cells(headerRow - 1, statusColumn - 1, headerRow - 1, statusColumn - 1).HorizontalAlignment = HAlign.Center
        Dim matchFlag As Short = 0
        Dim excludeFlag As Short = 0
        For rowIndex = headerRow + 1 To Spreadsheet.ActiveWorksheet.UsedRange.RowCount
            matchFlag = 0
            excludeFlag = 0
            ' Rows with an empty key cell are left blank in the status column.
            If Len(Spreadsheet.GetCellText(rowIndex, keyColumn)) > 0 Then
                ' Checks up to four columns to the left, stopping at column 1. For example,
                ' statusColumn 7 checks columns 6, 5, 4 and 3, and statusColumn 3 checks columns 2
                ' and 1.
                For columnIndex = statusColumn - 1 To Math.Max(statusColumn - 4, 1) Step -1
                    If InStr(UCase(Spreadsheet.GetCellText(rowIndex, columnIndex)), StringTable.GetString(1771160698)) Then matchFlag = 1
                    ' This test applies only when the uppercased ValuationMethod equals that same
                    ' table string. A different marker in the cell, compared case-sensitively,
                    ' then also counts as a match.
                    If UCase(ReportBuilder.ValuationMethod) = StringTable.GetString(1771160698) AndAlso InStr(Spreadsheet.GetCellText(rowIndex, columnIndex), StringTable.GetString(1771146991)) Then matchFlag = 1
                    ' The include and exclude markers are checked only once some header has set
                    ' StatusColumnIndex. An exclude hit in any checked column outweighs every
                    ' match in the final choice.
                    If ReportBuilder.StatusColumnIndex > 0 Then
                        If InStr(UCase(Spreadsheet.GetCellText(rowIndex, columnIndex)), StringTable.GetString(1771075032)) Then matchFlag = 1
                        If InStr(UCase(Spreadsheet.GetCellText(rowIndex, columnIndex)), StringTable.GetString(1771074858)) Then excludeFlag = 1
                    End If
                Next
                If matchFlag = 1 And excludeFlag = 0 Then
                    Spreadsheet.SetCellValue(rowIndex, statusColumn, StringTable.GetString(1771074876))
                Else
                    Spreadsheet.SetCellValue(rowIndex, statusColumn, StringTable.GetString(1771074831))
                End If
            End If
        Next
        Spreadsheet.ReleaseLock()
        Exit Sub

UnexpectedError:
        ConfigFileLoader.ErrorFlag = 1
        Spreadsheet.ReleaseLock()
    End Sub

    ''' <summary>
    ''' Same steps as PickSaveFile but without an On Error handler, so exceptions from the dialog or
    ''' from WriteReportFile reach the caller.
    ''' </summary>
    Private Sub OnPickFileClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenFileDialog1.FileName = String.Empty
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.SourceFilePath) And Len(GetTextBox14().Text) Then
            OpenFileDialog1.Title = StringTable.GetString(1771074744)
            OpenFileDialog1.FileName = ReportBuilder.SourceFilePath
        Else
            OpenFileDialog1.Title = StringTable.GetString(1771074760)
        End If
        OpenFileDialog1.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog1.Filter = StringTable.GetString(1771074574)
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            GetTextBox14().Text = OpenFileDialog1.FileName
            ReportBuilder.SourceFilePath = OpenFileDialog1.FileName
            ConfigFileLoader.WriteReportFile()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as OnPickFileClick, taking no event arguments.
    ''' </summary>
    Private Sub PickFile()
        OpenFileDialog1.FileName = String.Empty
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.SourceFilePath) And Len(GetTextBox14().Text) Then
            OpenFileDialog1.Title = StringTable.GetString(1771074744)
            OpenFileDialog1.FileName = ReportBuilder.SourceFilePath
        Else
            OpenFileDialog1.Title = StringTable.GetString(1771074760)
        End If
        OpenFileDialog1.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog1.Filter = StringTable.GetString(1771074574)
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            GetTextBox14().Text = OpenFileDialog1.FileName
            ReportBuilder.SourceFilePath = OpenFileDialog1.FileName
            ConfigFileLoader.WriteReportFile()
        End If
    End Sub

    ''' <summary>
    ''' Unchecking CheckBox3 clears and disables the use-source option, shows BasePath in TextBox14
    ''' and returns. Checking it re-enables the option and shows SourceFilePath. Only the checked
    ''' branch makes Label14 and TextBox14 visible; the unchecked branch leaves their visibility as
    ''' it was.
    ''' </summary>
    Private Sub OnEnableToggled(ByVal sender As Object, ByVal e As EventArgs)
        If Not GetCheckBox3().Checked Then
            GetUseSourceCheckBox().Checked = False
            GetUseSourceCheckBox().Enabled = False
            ReportBuilder.UseSourceFile = False
            ReportBuilder.SourceMode = StringTable.GetString(1771172895)
            GetMenuItem10().Enabled = False
            GetLabel14().Text = StringTable.GetString(1771087379)
            GetTextBox14().Text = ReportBuilder.BasePath
            Exit Sub
        End If
        If GetCheckBox3().Checked Then
            GetUseSourceCheckBox().Enabled = True
            ReportBuilder.SourceMode = StringTable.GetString(1771172869)
            GetMenuItem10().Enabled = True
            GetLabel14().Visible = True
            GetTextBox14().Visible = True
            GetLabel14().Text = StringTable.GetString(1771074844)
            GetTextBox14().Text = ReportBuilder.SourceFilePath
        End If
    End Sub

    Private Sub OnRangeChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Stores the caption from TextBox9 and rewrites the caption cell on every sheet, but only when
    ''' the first sheet has a specific table name. Otherwise the caption is still stored and the
    ''' first sheet is left active. An unchanged caption returns at once.
    ''' </summary>
    Private Sub OnSheetNameChanged(ByVal sender As Object, ByVal e As EventArgs)
        On Error GoTo UnexpectedError
        If GetTextBox9().Text = ReportBuilder.ReportCaption Then Exit Sub
        ReportBuilder.ReportCaption = GetTextBox9().Text
        Dim sheets As IWorksheets = Spreadsheet.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = Spreadsheet.ActiveWorksheetWindowInfo
        ' SheetCount is refreshed from the workbook before the loop, so the loop bound matches the
        ' current number of sheets.
        Spreadsheet.SheetCount = sheets.Count
        Spreadsheet.ActiveWorksheet = sheets(0)
        If Spreadsheet.ActiveWorksheet.Name <> StringTable.GetString(1771094155) Then Exit Sub
        Dim sheetIndex As Integer = 0
        For sheetIndex = 1 To Spreadsheet.SheetCount
            Spreadsheet.ActiveWorksheet = sheets(sheetIndex - 1)
            Dim sheetName As String = Spreadsheet.ActiveWorksheet.Name
            ' The caption cell depends on the sheet name: (4, 1), (3, 3), or (3, 4) for every
            ' other sheet, including the first.
            Select Case sheetName
                Case StringTable.GetString(1771094168)
                    Spreadsheet.SetCellValue(4, 1, StringTable.GetString(1771093919) + ReportBuilder.ReportCaption)
                Case StringTable.GetString(1771081927)
                    Spreadsheet.SetCellValue(3, 3, StringTable.GetString(1771093919) + ReportBuilder.ReportCaption)
                Case Else
                    Spreadsheet.SetCellValue(3, 4, StringTable.GetString(1771093919) + ReportBuilder.ReportCaption)
            End Select
        Next
        ' Ends with the first sheet active again.
        Spreadsheet.ActiveWorksheet = sheets(0)
        Exit Sub

UnexpectedError:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub OnRefreshStatus(ByVal sender As Object, ByVal e As EventArgs)
        ' Status is loaded only when the file exists. Refresh repaints the box at once instead of
        ' waiting for the next paint.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.StatusFilePath) Then
            Spreadsheet.LoadStatus(ReportBuilder.StatusFilePath, ReportBuilder.StatusValue)
            GetTextBox8().Text = StringTable.GetString(1771086239)
            GetTextBox8().Refresh()
        End If
    End Sub

    Private Sub OnUnusedClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnZoomChanged(ByVal sender As Object, ByVal e As EventArgs)
        Spreadsheet.GetLock()
        ' Convert.ToInt32 rounds the decimal to the nearest integer with ties going to the even
        ' number, e.g. 102.5 becomes 102.
        Spreadsheet.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(GetNumericUpDown1().Value)
        Spreadsheet.ReleaseLock()
    End Sub

    Private Sub OnIdleTick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Flips the first menu item's check state and mirrors it in ToggleOption, 1 for checked and 0
    ''' for unchecked, then saves the settings at once. An Indeterminate state counts as not checked
    ''' and becomes Checked.
    ''' </summary>
    Private Sub OnToggleCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If GetFirstMenuItem().CheckState = CheckState.Checked Then
            GetFirstMenuItem().CheckState = CheckState.Unchecked
            ReportBuilder.ToggleOption = 0
        Else
            GetFirstMenuItem().CheckState = CheckState.Checked
            ReportBuilder.ToggleOption = 1
        End If
        SaveSettings(Nothing, New EventArgs())
    End Sub
End Class
