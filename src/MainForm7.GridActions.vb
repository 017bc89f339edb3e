' Fills in item descriptions on the active worksheet from a data file, and provides small handlers
' that open, save, close and edit the sheet. SolveGrid first finds the total row and the
' description column. It then works out the sheet layout from column A and reads the matching
' lines of the file opened by ReportBuilder.OpenDataFile into an array. Finally it matches each
' item row against those lines and writes the description. The layout is held in the shared
' ReportBuilder flags IsExtended, HasGroups and AlternateFormat, which SolveGrid sets before
' reading the file and resets at the end of a run. The Activated handler can start OnReturnClicked
' or return to the Calculator form, depending on ReportBuilder state.
Option Strict Off
Option Explicit On

Partial Public Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in four stages that must stay in this order: locate the total row and description
    ''' column, detect the layout, load file lines into an array sized for that layout, then fill
    ''' descriptions row by row.
    ''' </summary>
    Private Sub SolveGrid(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim entryText As String = String.Empty
        Dim replacementName As String = String.Empty
        Dim replaceFlag As Integer = 0
        Dim prefixLength As Double = 0
        Dim entryFound As Integer = 0
        Dim updateMode As Integer = 0
        Dim lastUpdatedRow As Single = 0
        Dim lastUpdatedText As String = String.Empty
        Dim previousRow As Single = 0
        Dim previousItem As String = String.Empty
        Dim scanRow As Single = 0
        Dim keyFound As Integer = 0
        Dim searchKey As String = String.Empty
        Dim markerPos As Integer = 0
        Dim itemText As String = String.Empty
        Dim rowMatched As Integer = 0
        Dim prefixText As String = String.Empty
        Dim lastItemRow As Single = 0
        Dim lineCount As Integer = 0
        Dim lineIndex As Integer = 0
        Dim currentLine As String = String.Empty
        Dim headerLine As String = String.Empty
        Dim recording As Integer = 0
        Dim groupLines As String() = Nothing
        Dim extendedLines As String() = Nothing
        Dim checkRow As Single = 0
        Dim lastRowChecked As Single = 0
        Dim dateText As String = String.Empty
        Dim textCount As Integer = 0
        Dim totalRow As Single = 0
        Dim descColumn As Integer = 0
        Dim cellText As String = String.Empty
        Dim col As Integer = 0
        Dim colLimit As Integer = 0
        Dim row As Single = 0
        Dim rowLimit As Single = 0

        ' Any runtime error jumps to ErrorHandler, which closes the data file if fileOpen says it
        ' is open and hides the progress box.
        On Error GoTo ErrorHandler
        GetInstance().NotesBox.Text = "Working..."
        GetInstance().NotesBox.Visible = True
        ' The shared flags are reset first because the layout checks below only ever set them to
        ' 1.
        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 0
        ReportBuilder.AlternateFormat = 0
        ' The search area is capped at rows 4 to 50 and columns 3 to 10; on a smaller sheet its
        ' own last row or column is the limit.
        If SheetView.LastRow() < 50 Then
            rowLimit = SheetView.LastRow()
        Else
            rowLimit = 50
        End If
        For row = 4 To rowLimit
            If SheetView.LastColumn() < 10 Then
                colLimit = SheetView.LastColumn()
            Else
                colLimit = 10
            End If
            For col = 3 To colLimit
                cellText = UCase(SheetView.GetCellText(row, col))
                ' Scanning row by row from the top, the first cell containing TOTAL gives both
                ' totalRow and descColumn; the column loop exits here and the check below ends the
                ' row loop.
                If InStr(1, cellText, "TOTAL") > 0 Then 'find total row
                    descColumn = col
                    totalRow = row
                    Exit For
                End If
            Next
            If totalRow <> 0 Then
                Exit For
            End If
        Next
        ' When no TOTAL cell exists, the first column from 3 onward with at least three cells that
        ' are non-blank, not numbers and free of '-', ':' and QTY becomes the description column.
        ' For example, a column 4 holding BOLT, NUT and WASHER is chosen even if column 3 has only
        ' two such words.
        If descColumn = 0 Then
            If SheetView.LastColumn() < 10 Then
                colLimit = SheetView.LastColumn()
            Else
                colLimit = 10
            End If
            For col = 3 To colLimit
                If descColumn <> 0 Then
                    Exit For
                End If
                If SheetView.LastRow() < 50 Then
                    rowLimit = SheetView.LastRow()
                Else
                    rowLimit = 50
                End If
                ' Reset for each column so counts do not carry over between columns.
                textCount = 0
                For row = 4 To rowLimit
                    If Len(Trim(SheetView.GetCellText(row, col))) And ReportBuilder.ParseNumber(SheetView.GetCellText(row, col)) = 0 And InStr(1, SheetView.GetCellText(row, col), "-") = 0 And InStr(1, SheetView.GetCellText(row, col), ":") = 0 And InStr(1, UCase(SheetView.GetCellText(row, col)), "QTY") = 0 Then
                        textCount += 1
                    End If
                Next
                If textCount >= 3 Then
                    descColumn = col
                    Exit For
                End If
            Next
        End If
        ' With Basis 1, Override becomes 1 only when one of rows 5 to 7 has DATES: in column B and
        ' REC in column C of the same row; otherwise it stays 0.
        If ReportBuilder.Basis = 1 Then
            ReportBuilder.Override = 0
            For row = 5 To 7
                dateText = UCase(SheetView.GetCellText(row, 2))
                If InStr(1, dateText, "DATES:") > 0 Then
                    dateText = UCase(SheetView.GetCellText(row, 3))
                    If InStr(1, dateText, "REC") > 0 Then
                        ReportBuilder.Override = 1
                        Exit For
                    End If
                End If
            Next
        End If
        If descColumn = 0 Then
            If ReportBuilder.Basis = 1 Then
                For row = 5 To 7
                    dateText = UCase(SheetView.GetCellText(row, col))
                    If InStr(1, dateText, "DATES:") > 0 Then
                        If InStr(1, dateText, "REC") > 0 Then
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Default column used when neither search found one.
                descColumn = 3
            End If
        End If
        ' Row 4 of the description column is cleared here, and cleared again whenever an unmatched
        ' numeric item is met.
        SheetView.SetCellText(4, descColumn, "")
        ' Layout detection from row 8 down stops at the first column A value that starts with +
        ' (extended layout) or parses as a positive number (grouped layout); lastRowChecked keeps
        ' the row where it stopped.
        For row = 8 To SheetView.LastRow()
            lastRowChecked = row
            If LTrim(UCase(Strings.Left(SheetView.GetCellText(row, 1), 1))) = "+" Then
                ReportBuilder.IsExtended = 1
                ReportBuilder.AlternateFormat = 1
                ' The extended layout starts in the alternate form and drops back to normal if a
                ' later row up to rowLimit begins with three characters that are numeric or
                ' contain SUB.
                For checkRow = row To rowLimit
                    If Len(Trim(SheetView.GetCellText(checkRow, 1))) <> 0 AndAlso (ReportBuilder.ParseNumber(Strings.Left(SheetView.GetCellText(checkRow, 1), 3)) > 0 Or InStr(1, Strings.Left(SheetView.GetCellText(checkRow, 1), 3), "SUB")) Then
                        'only care if between plus line and total line
                        ReportBuilder.AlternateFormat = 0
                        Exit For
                    End If
                Next
                Exit For
            ElseIf ReportBuilder.ParseNumber(SheetView.GetCellText(row, 1)) > 0 Then
                ReportBuilder.HasGroups = 1
                Exit For
            End If
        Next row
        ' Without a TOTAL cell, the row just above the first layout row is used as the total row;
        ' a first numeric item at row 12 gives totalRow 11, so processing starts at row 12.
        If totalRow = 0 Then
            totalRow = lastRowChecked - 1
        End If
        ' Only the array for the detected layout is allocated; index 0 is never filled because
        ' lineIndex is incremented before each store.
        If ReportBuilder.IsExtended <> 0 Then
            ReDim extendedLines(1800)
        Else
            If ReportBuilder.HasGroups <> 0 Then
                ReDim groupLines(12000)
            End If
        End If

        Dim fileMode As Integer = 0
        Dim entryIndex As Integer = 0
        Dim description As String = ""
        Dim itemCode As String = ""
        Dim fileOpen As Integer = 0
        Dim fullText As String = ""
        ' In the alternate form nothing is stored until the <*> marker line is read; otherwise
        ' storing starts at once and a <*> line ends the read.
        If ReportBuilder.AlternateFormat <> 0 Then ' mark first pass
            recording = 0
        Else
            recording = 1
        End If

        ' fileMode 2 and entryIndex go to OpenDataFile and are passed on unchanged to
        ' FindConfigEntry and ApplyColumnWidth later.
        fileMode = 2
        ReportBuilder.OpenDataFile(ReportBuilder.ConfigValues, fileMode, ReportBuilder.IsExtended, ReportBuilder.HasGroups, entryIndex)

        ' ErrorCode -1 or -3 from the open abandons the run: the code is reset, this form closes
        ' and the Calculator form is shown.
        If ReportBuilder.ErrorCode = -1 Or ReportBuilder.ErrorCode = -3 Then
            ReportBuilder.ErrorCode = 0
            Me.Close()
            Calculator.GetInstance().Show()
            Exit Sub
        End If
        fileOpen = 1

        ' The first line is skipped and the second kept as headerLine; WH in it selects a
        ' 12-character item label, otherwise 8.
        If EOF(ReportBuilder.FileHandle) = False Then
            headerLine = LineInput(ReportBuilder.FileHandle)
            headerLine = LineInput(ReportBuilder.FileHandle)
        End If

        If InStr(1, UCase(headerLine), "WH") > 0 Then
            ReportBuilder.LabelWidth = 12
        Else
            ReportBuilder.LabelWidth = 8
        End If
        ' Each pass reads one line. The marker check comes before storing, so in the alternate
        ' form the <*> line itself is stored. With a grouped layout a TOTAL line ends the read and
        ' is not stored.
        Do
            If EOF(ReportBuilder.FileHandle) = False Then
                currentLine = LineInput(ReportBuilder.FileHandle)
            End If
            If ReportBuilder.AlternateFormat <> 0 Then
                If InStr(1, UCase(currentLine), "<*>") > 0 Then
                    recording = 1
                End If
            Else
                If InStr(1, UCase(currentLine), "<*>") > 0 Then
                    Exit Do
                End If
            End If

            If ReportBuilder.HasGroups <> 0 Then
                If InStr(1, UCase(currentLine), "TOTAL") > 0 Then
                    Exit Do
                End If
            End If

            If recording <> 0 Then
                lineIndex += 1
                If ReportBuilder.IsExtended <> 0 Then
                    extendedLines(lineIndex) = currentLine
                End If
                If ReportBuilder.HasGroups <> 0 Then
                    groupLines(lineIndex) = currentLine
                End If
            End If
            If EOF(ReportBuilder.FileHandle) = True Then
                Exit Do
            End If
        Loop

        ' The file is closed before the sheet is updated, and fileOpen is cleared so the error
        ' handler does not close it a second time.
        FileClose(ReportBuilder.FileHandle)
        fileOpen = 0

        lineCount = lineIndex
        ' Scanning up from the bottom to totalRow, the first row whose column A starts with + or
        ' is a positive number, and lacks ITEM, becomes lastItemRow, the end of the processing
        ' loop.
        For row = SheetView.LastRow() To totalRow Step -1
            If (LTrim(UCase(Strings.Left(SheetView.GetCellText(row, 1), 1))) = "+" Or ReportBuilder.ParseNumber(SheetView.GetCellText(row, 1)) > 0) AndAlso InStr(1, UCase(SheetView.GetCellText(row, 1)), "ITEM") = 0 Then
                lastItemRow = row
                Exit For
            End If
        Next row
        ' The first prefixLength characters of this text go in front of the description in the
        ' non-grouped write below.
        prefixText = "NORWAY"
        For row = totalRow + 1 To lastItemRow
' GoTo ProcessRow lands here to process the same row again after ApplyColumnWidth has changed its
' column A text.
ProcessRow:
            rowMatched = 0
            itemText = Trim(UCase(SheetView.GetCellText(row, 1)))
            ' A SHIP WH ONLY line containing REC after row 8 ends processing of all remaining
            ' rows.
            If row > 8 And InStr(1, itemText, "SHIP WH ONLY") > 0 And InStr(1, itemText, "REC") > 0 Then
                Exit For
            End If
            ' Column A is cut at the first #, then at WITH, then at :, each search running on the
            ' text left by the previous cut; itemText was taken before these cuts and still holds
            ' the whole uppercased text.
            markerPos = InStr(1, SheetView.GetCellText(row, 1), "#")
            If markerPos <> 0 Then
                SheetView.SetCellText(row, 1, Strings.Left(SheetView.GetCellText(row, 1), markerPos - 1)) 'if the word is behind a bogus symbol make it right
            End If
            markerPos = InStr(1, SheetView.GetCellText(row, 1), "WITH")
            If markerPos <> 0 Then
                SheetView.SetCellText(row, 1, Strings.Left(SheetView.GetCellText(row, 1), markerPos - 1)) 'it is behind a bogus symbol make it right
            End If
            markerPos = InStr(1, SheetView.GetCellText(row, 1), ":")
            If markerPos <> 0 Then
                SheetView.SetCellText(row, 1, Strings.Left(SheetView.GetCellText(row, 1), markerPos - 1)) 'it is behind a bogus symbol make it right
            End If

            ' Str puts a leading space before positive numbers, which Trim removes.
            GetInstance().NotesBox.Text = "Working... Row " & Trim(Str(row))
            If Len(Trim(SheetView.GetCellText(row, 1))) <> 0 Then
                ' Drops one trailing character per try until FindConfigEntry sets keyFound to 1
                ' or one character is left;
                ' the shortened text then replaces column A. With no match the text is kept whole.
                If itemText.EndsWith("SUB") And itemText <> "WH" Then
                    fullText = itemText
                    Do
                        searchKey = itemText

                        FindConfigEntry(searchKey, entryText, entryIndex, keyFound, fileMode, headerLine, currentLine)

                        If keyFound = 1 Then
                            SheetView.SetCellText(row, 1, itemText)
                            Exit Do
                        Else

                            If Len(itemText) <= 1 Then
                                itemText = fullText
                                Exit Do
                            End If
                            ' For ABCSUB the keys tried are ABCSUB, ABCSU, ABCS, ABC, AB and A,
                            ' stopping at the first one found.
                            itemText = Strings.Left(itemText, Len(itemText) - 1)
                            keyFound = 0
                        End If
                    Loop Until keyFound = 1
                End If
                ' Stored lines are tried in file order, and the first whose item code equals
                ' column A is used.
                For lineIndex = 1 To lineCount
                    ' Lets the form repaint the progress text and handle input during this long
                    ' scan.
                    Application.DoEvents()
                    scanRow = 0
                    If ReportBuilder.IsExtended <> 0 Then
                        ' In the extended layout the code is characters 5 to 12 of the line.
                        itemCode = UCase(Trim(Mid(extendedLines(lineIndex), 5, 8))) 'find item number
                    Else
                        If ReportBuilder.HasGroups <> 0 Then
                            ' In the grouped layout the code is the first LabelWidth characters, 8
                            ' or 12 as chosen from the header.
                            itemCode = UCase(Trim(Strings.Left(groupLines(lineIndex), ReportBuilder.LabelWidth)))
                            ' Items whose first character parses as 2 to 9 are resolved through
                            ' ApplyColumnWidth; a run of rows with the same item text reuses the
                            ' first result instead of calling it again.
                            If ReportBuilder.ParseNumber(Strings.Left(itemText, 1)) >= 2 And ReportBuilder.ParseNumber(Strings.Left(itemText, 1)) <= 9 Then
                                If previousItem = itemText And previousRow <> row And Len(lastUpdatedText) > 0 Then 'if item is same name as previous item then do not duplicate effort just insert the differnce
                                    If lastUpdatedRow <> row Then
                                        SheetView.SetCellText(row, 1, lastUpdatedText) 'if already done with the row
                                    End If
                                    ' Following rows whose column A still equals previousItem
                                    ' exactly get lastUpdatedText too, stopping at the first row
                                    ' that differs or at lastItemRow.
                                    For scanRow = row + 1 To lastItemRow
                                        If SheetView.GetCellText(scanRow, 1) <> previousItem Then
                                            Exit For
                                        End If
                                        SheetView.SetCellText(scanRow, 1, lastUpdatedText)
                                    Next
                                Else
                                    updateMode = 1
                                    ' When ApplyColumnWidth sets entryFound to 1, column A as it
                                    ' now stands is saved for reuse on repeated items.
                                    ApplyColumnWidth(entryFound, updateMode, itemText, entryText, replaceFlag, replacementName, fileMode, entryIndex, headerLine, currentLine, row)
                                    If entryFound = 1 Then
                                        lastUpdatedText = SheetView.GetCellText(row, 1)
                                        lastUpdatedRow = row
                                    End If
                                End If
                                previousItem = itemText
                                previousRow = row
                                ' With entryFound 0 the line scan for this row ends and the row
                                ' stays unmatched.
                                If entryFound = 0 Then
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                    ' A match needs column A, trimmed and uppercased, to equal the item code
                    ' exactly.
                    If UCase(Trim(SheetView.GetCellText(row, 1))) = itemCode Then
                        If ReportBuilder.IsExtended <> 0 Then
                            description = Trim(Mid(extendedLines(lineIndex), 42, 86)) 'description
                        Else
                            If ReportBuilder.HasGroups <> 0 Then
                                description = ""
                                If Len(groupLines(lineIndex)) > ReportBuilder.LabelWidth + 1 Then
                                    ' The description is everything after the label and one
                                    ' separator character; LabelWidth 8 and a 20-character line
                                    ' give Mid from position 10 for 11 characters, which reaches
                                    ' the end.
                                    description = Trim(Mid(groupLines(lineIndex), ReportBuilder.LabelWidth + 2, Len(groupLines(lineIndex)) - (ReportBuilder.LabelWidth + 1))) 'description
                                End If
                            End If
                        End If

                        If ReportBuilder.IsExtended <> 0 Then
                            ' In the extended layout prefixLength is the value ParseNumber gives
                            ' for character 16 of the line.
                            prefixLength = ReportBuilder.ParseNumber(Trim(Mid(extendedLines(lineIndex), 16, 1))) 'tire check mark
                        Else
                            If ReportBuilder.HasGroups <> 0 Then
                                ' Grouped codes give length minus two, except that 6 gives 3 and 8
                                ' gives 4; a 5-character code gives 3.
                                prefixLength = Len(itemCode) - 2 'count valid characters found
                                If Len(itemCode) = 6 Then
                                    prefixLength = 3 'get rid of possible invalid trailing character
                                End If
                                If Len(itemCode) = 8 Then
                                    prefixLength = 4 'get rid of possible invalid trailing character
                                End If
                            End If
                        End If

                        If ReportBuilder.IsExtended <> 0 Then
                            Trim(Mid(extendedLines(lineIndex), 14, 1)) 'check tire number
                        Else
                            If ReportBuilder.HasGroups <> 0 Then
                                For scanRow = lineIndex + 1 To lineCount
                                    If Len(Trim(Strings.Left(groupLines(scanRow), ReportBuilder.LabelWidth))) > Len(itemCode) Then
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        If ReportBuilder.HasGroups <> 0 Then
                            If Len(description) <> 0 Then
                                SheetView.SetCellText(row, descColumn, description) 'put item description in proper column
                            End If
                            ' replaceFlag and replacementName come from the last ApplyColumnWidth
                            ' call; the new name goes into column A once and the flag is cleared
                            ' so later rows are not renamed.
                            If replaceFlag And Len(replacementName) > 0 Then
                                SheetView.SetCellText(row, 1, replacementName)
                                replaceFlag = 0
                            End If
                        Else
                            ' Outside the grouped layout the description cell gets the first
                            ' prefixLength characters of prefixText followed by the description;
                            ' prefixLength 0 gives the description alone and prefixLength 3 puts
                            ' three letters in front.
                            SheetView.SetCellText(row, descColumn, Strings.Left(prefixText, prefixLength + 0) & description)
                        End If

                        rowMatched = 1
                        Exit For
                    End If
                Next

                ' Text that ParseNumber reads as 0 at its first character counts as handled and is
                ' left alone. A grouped item starting with 1 gets an ApplyColumnWidth lookup, and
                ' if an entry is found the row is run again from ProcessRow with its new text.
                If rowMatched = 0 Then
                    If ReportBuilder.ParseNumber(Strings.Left(SheetView.GetCellText(row, 1), 1)) = 0 And Strings.Left(SheetView.GetCellText(row, 1), 1) <> "SUB" And Len(SheetView.GetCellText(row, 1)) > 0 Then
                        rowMatched = 1
                    End If
                    If ReportBuilder.ParseNumber(Strings.Left(SheetView.GetCellText(row, 1), 1)) = 1 And ReportBuilder.HasGroups > 0 Then
                        updateMode = 1
                        ApplyColumnWidth(entryFound, updateMode, itemText, entryText, replaceFlag, replacementName, fileMode, entryIndex, headerLine, currentLine, row)
                        If entryFound = 1 Then
                            GoTo ProcessRow
                        End If
                    End If
                End If

                ' A numeric item that matched nothing has its description cell and row 4 of that
                ' column cleared, with a beep.
                If rowMatched = 0 And ReportBuilder.ParseNumber(SheetView.GetCellText(row, 1)) > 0 Then
                    SheetView.SetCellText(row, descColumn, "")
                    Beep()
                    SheetView.SetCellText(4, descColumn, "")
                End If

            Else
                ' Blank rows in the processed range get their description cell emptied.
                If row > totalRow Then
                    SheetView.SetCellText(row, descColumn, "")
                End If
            End If
        Next
        ' The shared layout flags go back to 0 so the next run and other readers start from the
        ' default layout.
        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 0
        ReportBuilder.AlternateFormat = 0
        GetInstance().NotesBox.Text = ""
        GetInstance().NotesBox.Visible = False
        SheetView.Focus()
        Exit Sub

ErrorHandler:

        ' Only the file handle is closed here; rows already written before the error keep their
        ' new text.
        If fileOpen <> 0 Then
            FileClose(ReportBuilder.FileHandle)
        End If
        GetInstance().NotesBox.Text = ""
        GetInstance().NotesBox.Visible = False
        SheetView.Focus()
    End Sub

    ''' <summary>
    ''' Opens a workbook in the SheetView of the instance returned by GetInstance; wired to
    ''' OpenButton.Click.
    ''' </summary>
    Private Sub HandleRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        GetInstance().SheetView.OpenWorkbook() 'build a spreadsheet to open
        Exit Sub
    End Sub


    ''' <summary>
    ''' Saves the workbook through the same instance; no event is bound in this declaration.
    ''' </summary>
    Private Sub HandleClearClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().SheetView.SaveWorkbook() 'save a spreadsheet
        Exit Sub
    End Sub


    Private Sub DeleteActiveColumn(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim activeColumn As Long

        ' The plus one here and the minus one below cancel, so Cells gets the active cell's own
        ' column with row 0 and that whole column is deleted.
        activeColumn = SheetView.ActiveCell.Column + 1
        SheetView.ActiveWorksheet.Cells(0, activeColumn - 1, 0, activeColumn - 1).EntireColumn.Delete()
        Exit Sub
    End Sub

    Private Sub DeleteActiveRow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim activeRow As Long

        ' As with columns, the plus and minus one cancel and the active cell's own row is deleted.
        activeRow = SheetView.ActiveCell.Row + 1
        SheetView.ActiveWorksheet.Cells(activeRow - 1, 0, activeRow - 1, 0).EntireRow.Delete()
        Exit Sub
    End Sub

    ''' <summary>
    ''' The prompt is stored in ConfigFileLoader.ErrorMessage before display. No is the default
    ''' button, and any answer other than No closes the sheet at SheetIndex, passing 1 as the second
    ''' argument.
    ''' </summary>
    Private Sub ConfirmReset(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigFileLoader.ErrorMessage = "Are you sure you want to close this worksheet?"
        If MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
            SheetView.CloseSheet(SheetView.SheetIndex, 1)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs OnReturnClicked. If that raises an error and FolderMode equals UseDefaultFolder, the
    ''' current drive and directory are set to DefaultFolder; otherwise the error ends the method
    ''' with no further action.
    ''' </summary>
    Private Sub RestoreWorkingDirectory(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim entryText As String = String.Empty
        Dim replacementName As String = String.Empty
        Dim replaceFlag As Integer = 0
        Dim prefixLength As Integer = 0
        Dim groupText As String = String.Empty
        On Error GoTo ErrorHandler
        OnReturnClicked(Nothing, New EventArgs())
        Exit Sub
ErrorHandler:
        If ConfigFileLoader.FolderMode = ConfigFileLoader.UseDefaultFolder Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
        End If
        Exit Sub
    End Sub

    Private Sub OnNoOpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PollSelectionChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim found As Integer = 0
        Dim checkRow As Integer = 0

        ' Acts only when a sheet index was recorded and differs from the current one: it pauses,
        ' records the new index, then checks column A of rows 1 to 10, stopping before the sheet's
        ' last row.
        If ReportBuilder.LastSheetIndex > 0 And ReportBuilder.LastSheetIndex <> SheetView.SheetIndex Then
            SheetView.Pause(1000)
            ReportBuilder.LastSheetIndex = SheetView.SheetIndex
            checkRow = 1
            Do
                If checkRow >= SheetView.LastRow() Then
                    Exit Do
                End If
                ' An empty search string makes InStr return 1 for any non-empty text and 0 for
                ' empty text, so the first non-empty cell sets found.
                If InStr(1, UCase(SheetView.GetCellText(checkRow, 1)), "") > 0 Then
                    found = 1
                    Exit Do
                End If
                checkRow += 1
            Loop Until checkRow > 10
            If found Then
                ' With such a cell present, the selection moves to row 8, column 2.
                SheetView.SelectRange(8, 2, 8, 2)
            End If
        End If
        Exit Sub
    End Sub

    Private Sub OnNoOpLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs on each activation: RunMode 2 with AutoRun 1 starts OnReturnClicked, and ReturnToMenu 1
    ''' closes this form, shows the maximized Calculator form and resets the flag so this happens
    ''' only once per request.
    ''' </summary>
    Private Sub RefreshWindowState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ReportBuilder.RunMode = 2 And ReportBuilder.AutoRun = 1 Then
            OnReturnClicked(Nothing, Nothing)
        End If
        If ReportBuilder.ReturnToMenu = 1 Then
            Me.Close()
            Calculator.GetInstance().WindowState = FormWindowState.Maximized
            Calculator.GetInstance().Show()
            Cursor.Current = Cursors.Default
            ReportBuilder.ReturnToMenu = 0
        End If
        ' Joining with an empty string makes a Nothing ReportName show as an empty title.
        MdiParent.Text = "" & ReportBuilder.ReportName
    End Sub

End Class
