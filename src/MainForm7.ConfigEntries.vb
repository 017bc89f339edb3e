' Looks up keyed entries in a line-based data file and prepares the spreadsheet view for printing.
' Each lookup routine sets shared ReportBuilder flags, opens the file named by
' ReportBuilder.ConfigValues through ReportBuilder.OpenDataFile and skips two leading lines. It
' then picks a label width of 12 or 8 from the second line and scans lines until a trimmed label
' matches, a stop marker appears or the file ends. Results go back through ByRef arguments and, in
' two routines, into ReportBuilder.HeaderCells or a sheet cell. The two button handlers either
' hand control back to the results form or measure the used sheet area and apply page settings.
Imports SpreadsheetGear
Imports SpreadsheetGear.Advanced.Cells
Imports System.IO


Imports Renci.SshNet    'allows me to use SSH sFTP for secure-file-transfer

Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports a match through found (1 or 0) and echoes searchKey back in foundKey. On exit it
    ''' leaves HasGroups and openFlag cleared, which FindConfigEntry does not do.
    ''' </summary>
    Public Sub LoadConfigEntry(ByVal searchKey As String, ByRef foundKey As String, ByRef openFlag As Integer, ByRef found As Integer, ByRef fileMode As Integer, ByVal headerLine As String, ByVal dataLine As String)

        foundKey = searchKey

        ' These flags are shared ReportBuilder state passed into OpenDataFile, so they must be set
        ' before the open call.
        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 1
        openFlag = 1
        found = 0
        fileMode = 2

        ReportBuilder.OpenDataFile(ReportBuilder.ConfigValues, fileMode, ReportBuilder.IsExtended, ReportBuilder.HasGroups, openFlag)

        ' Both reads land in headerLine, so only the second line is kept. If the file is already
        ' at its end, headerLine keeps whatever the caller passed in.
        If EOF(ReportBuilder.FileHandle) = False Then
            headerLine = LineInput(ReportBuilder.FileHandle)
            headerLine = LineInput(ReportBuilder.FileHandle)
        End If

        ' The label width sets how many leading characters of each data line form the key: 12 when
        ' the second line contains the marker string, otherwise 8. For example, with width 8 a
        ' line starting with a key padded by spaces to eight characters trims to the bare key.
        If InStr(1, UCase(headerLine), StringTable.GetString(1771155682), CompareMethod.Binary) > 0 Then
            ReportBuilder.LabelWidth = 12
        Else
            ReportBuilder.LabelWidth = 8
        End If

        ' The body always runs at least once. When the file is at its end, no new line is read,
        ' but the EOF clause in Loop Until then stops the loop.
        Do
            If EOF(ReportBuilder.FileHandle) = False Then
                dataLine = LineInput(ReportBuilder.FileHandle)
            End If

            ' The match test runs before the Loop Until check, so the last line of the file, or a
            ' line holding a stop marker, is still compared. Only the first match counts; later
            ' duplicates are never reached.
            If Trim(Strings.Left(dataLine, ReportBuilder.LabelWidth)) = foundKey Then
                found = 1
                Exit Do
            End If

        Loop Until ((InStr(1, UCase(dataLine), StringTable.GetString(1771156404), CompareMethod.Binary) > 0) Or (InStr(1, UCase(dataLine), StringTable.GetString(1771156356), CompareMethod.Binary) > 0)) OrElse (EOF(ReportBuilder.FileHandle) = True)

        FileClose(ReportBuilder.FileHandle)

        ReportBuilder.HasGroups = 0
        openFlag = 0

    End Sub

    ''' <summary>
    ''' sourceKind picks where the key comes from and where a match is written back. Kind 1 uses
    ''' column 1 of HeaderCells at headerIndex, and kind 2 uses entryKey. Any other value searches
    ''' for searchKey exactly as passed.
    ''' </summary>
    Public Sub UpdateConfigEntry(ByRef fileMode As Integer, ByRef openFlag As Integer, ByRef found As Integer, ByRef sourceKind As Integer, ByVal headerIndex As Integer, ByRef searchKey As String, ByRef entryKey As String, ByVal headerLine As String, ByVal dataLine As String, ByVal colIndex As Integer, ByRef missingFlag As Integer)

        found = 0

        ' The key searched for is a StringTable prefix joined to the stored name, so a name that
        ' already carries the prefix gets it twice and will not match the same label.
        If sourceKind = 1 Then searchKey = StringTable.GetString(1771162482) + ReportBuilder.HeaderCells(headerIndex, 1)
        If sourceKind = 2 Then searchKey = StringTable.GetString(1771162482) + entryKey

        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 1
        openFlag = 1
        fileMode = 2

        ReportBuilder.OpenDataFile(ReportBuilder.ConfigValues, fileMode, ReportBuilder.IsExtended, ReportBuilder.HasGroups, openFlag)

        If EOF(ReportBuilder.FileHandle) = False Then
            headerLine = LineInput(ReportBuilder.FileHandle)
            headerLine = LineInput(ReportBuilder.FileHandle)
        End If

        If InStr(1, UCase(headerLine), StringTable.GetString(1771155682), CompareMethod.Binary) > 0 Then
            ReportBuilder.LabelWidth = 12
        Else
            ReportBuilder.LabelWidth = 8
        End If

        Do
            If EOF(ReportBuilder.FileHandle) = False Then
                dataLine = LineInput(ReportBuilder.FileHandle)
            End If

            If Trim(Strings.Left(dataLine, ReportBuilder.LabelWidth)) = searchKey Then
                ' On a match the prefixed key replaces the stored name, so later calls see the
                ' name with its prefix.
                If sourceKind = 1 Then ReportBuilder.HeaderCells(headerIndex, 1) = searchKey
                If sourceKind = 2 Then entryKey = searchKey
                found = 1
                Exit Do
            End If

        Loop Until ((InStr(1, UCase(dataLine), StringTable.GetString(1771156404), CompareMethod.Binary) > 0) Or (InStr(1, UCase(dataLine), StringTable.GetString(1771156356), CompareMethod.Binary) > 0)) OrElse (EOF(ReportBuilder.FileHandle) = True)

        FileClose(ReportBuilder.FileHandle)


        ' When nothing matched, kind 1 blanks the whole HeaderCells row, from column 1 to the
        ' upper bound of the second dimension. Kind 2 only raises missingFlag, which is never
        ' cleared here, so the caller must reset it.
        If (found = 0) Then
            If (sourceKind = 1) Then
                For colIndex = 1 To UBound(ReportBuilder.HeaderCells, 2)
                    ReportBuilder.HeaderCells(headerIndex, colIndex) = String.Empty
                Next
            ElseIf (sourceKind = 2) Then
                missingFlag = 1
            End If
        End If

        ReportBuilder.HasGroups = 0
        openFlag = 0
        ' sourceKind is cleared on every exit, so callers must set it again before each call.
        sourceKind = 0

    End Sub

    Public Sub OnReturnClicked(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click

        ' Any runtime error below jumps to ErrorHandler, which logs the failure instead of raising
        ' it.
        On Error GoTo ErrorHandler

        'this code extracted from Custodial_bu_button2_click_sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The sheet is put back in normal view before this form is hidden.
        SheetView.SetViewMode(ViewMode.Normal)

        Me.Hide()

        ' ReturnFlag is set before the results form is shown, so that form can already read it
        ' when it appears.
        ConfigFileLoader.ReturnFlag = 1
        Calculator.ResultsForm.WindowState = FormWindowState.Maximized
        Calculator.ResultsForm.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ReportBuilder.OpenPromptFlag = 0
        ' SetInstance(Nothing) is the last step on the success path, after this form has been
        ' hidden.
        SetInstance(Nothing)

        Exit Sub

        '------------------- handle error rare case where seesion terminates in subDir С:\LifoPro
ErrorHandler:

        ' The working drive and folder are reset only when RunState equals SessionActive.
        ' Otherwise the handler goes straight to logging.
        If ConfigFileLoader.RunState = CInt(ConfigFileLoader.SessionActive) Then

            ChDrive(ConfigFileLoader.DefaultFolder)          'change drive to the satring drive as seen by wind0ows when LifoPro is initially entered
            ChDir(ConfigFileLoader.DefaultFolder)          'change directory to the starting directoryas seen by windo0ws when LifoPro is initially entered
            AppHost.GetInstance().RestoreStartupFolder()

        End If

        ' Writes two lines to the open log file number: report name, machine name and the current
        ' time, then the run state.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771069405) + ReportBuilder.ReportName + StringTable.GetString(1771172467) + ReportBuilder.MachineName + StringTable.GetString(1771171357) & Now)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771069214) & ConfigFileLoader.RunState)

        'end of from Cardial_bu_button2_click_edit
    End Sub

    ''' <summary>
    ''' Computes the last printable row and column and the first data row. It uses them for title
    ''' rows, print area, page count, margins, headers, footer and paper size.
    ''' </summary>
    Private Sub SetupPrintLayout(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click

        Dim lastColumnLetter As String = String.Empty
        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim lastColumn As Integer
        Dim lastRow As Integer
        Dim pageCount As Integer
        Dim totalWidth As Double
        Dim rowsPerPage As Integer
        Dim firstDataRow As Integer

        Dim foundColumn As Integer = 0
        lastColumn = 0
        totalWidth = 0
        colIndex = 0
        pageCount = 0
        rowsPerPage = 0
        firstDataRow = 0
        lastRow = 0
        rowIndex = 0

        On Error GoTo ErrorHandler

        ' The scan runs from the bottom up for the last non-blank cell in column 1 and adds two
        ' rows. For example, text last found in row 48 gives lastRow 50. If column 1 is blank
        ' throughout, lastRow stays 0.
        For rowIndex = SheetView.LastUsedRow() To 1 Step -1
            If Len(Trim(SheetView.CellText(rowIndex, 1))) <> 0 Then
                lastRow = rowIndex + 2
                Exit For
            End If
        Next

        Dim pageSetup As IPageSetup

        ' The first data row is the first row from 5 down whose column 1 parses to a nonzero
        ' number. It stays 0 if none does.
        For rowIndex = 5 To SheetView.LastUsedRow()
            If ReportBuilder.ParseNumber(SheetView.CellText(rowIndex, 1)) <> 0 Then
                firstDataRow = rowIndex
                Exit For
            End If
        Next

        rowsPerPage = 70
        ' Up to 70 rows fit on one page.
        If (lastRow <= rowsPerPage) Then

            pageCount = 1

        Else

            ' Rounded-up division: a lastRow of 150 gives (150 - 1) \ 70 + 1 = 3 pages,
            ' and 140 gives 2.
            pageCount = ((lastRow - 1) \ rowsPerPage) + 1

        End If

        ' Column widths are added until the running total passes 17000. For example, widths of
        ' 5000 each reach 20000 at column 4, so lastColumn is 4. If the total never passes 17000,
        ' lastColumn stays 0.
        For colIndex = 1 To SheetView.LastUsedColumn()
            totalWidth = totalWidth + SheetView.ColumnWidth(colIndex)
            If (totalWidth > 17000) Then
                lastColumn = colIndex
                Exit For
            End If
        Next

        ' Walks left from lastColumn toward column 4 and drops each column that is blank in every
        ' used row. For example, starting at 9 with columns 9 and 8 blank and text in 7,
        ' lastColumn ends at 7. The loop does not run when lastColumn is 0.
        For colIndex = lastColumn To 4 Step -1
            For rowIndex = 1 To SheetView.LastUsedRow()
                If Len(Trim(SheetView.CellText(rowIndex, colIndex))) <> 0 Then
                    foundColumn = colIndex
                    Exit For
                End If
            Next
            If (foundColumn > 0) Then Exit For
            lastColumn = lastColumn - 1
        Next

        ' A width total that never passed 17000 falls back to the last used column.
        If (lastColumn = 0) Then
            lastColumn = SheetView.LastUsedColumn()
        End If

        ' Each count from 1 to 26 selects its own StringTable entry for the print-area text. Any
        ' larger count leaves lastColumnLetter empty.
        Select Case lastColumn
            Case 1
                lastColumnLetter = StringTable.GetString(1771161730)
            Case 2
                lastColumnLetter = StringTable.GetString(1771146983)
            Case 3
                lastColumnLetter = StringTable.GetString(1771152854)
            Case 4
                lastColumnLetter = StringTable.GetString(1771161738)
            Case 5
                lastColumnLetter = StringTable.GetString(1771086411)
            Case 6
                lastColumnLetter = StringTable.GetString(1771171190)
            Case 7
                lastColumnLetter = StringTable.GetString(1771069292)
            Case 8
                lastColumnLetter = StringTable.GetString(1771069284)
            Case 9
                lastColumnLetter = StringTable.GetString(1771161826)
            Case 10
                lastColumnLetter = StringTable.GetString(1771069308)
            Case 11
                lastColumnLetter = StringTable.GetString(1771069300)
            Case 12
                lastColumnLetter = StringTable.GetString(1771069260)
            Case 13
                lastColumnLetter = StringTable.GetString(1771069252)
            Case 14
                lastColumnLetter = StringTable.GetString(1771152692)
            Case 15
                lastColumnLetter = StringTable.GetString(1771069276)
            Case 16
                lastColumnLetter = StringTable.GetString(1771163002)
            Case 17
                lastColumnLetter = StringTable.GetString(1771069268)
            Case 18
                lastColumnLetter = StringTable.GetString(1771174292)
            Case 19
                lastColumnLetter = StringTable.GetString(1771131980)
            Case 20
                lastColumnLetter = StringTable.GetString(1771157603)
            Case 21
                lastColumnLetter = StringTable.GetString(1771067564)
            Case 22
                lastColumnLetter = StringTable.GetString(1771067556)
            Case 23
                lastColumnLetter = StringTable.GetString(1771067580)
            Case 24
                lastColumnLetter = StringTable.GetString(1771149920)
            Case 25
                lastColumnLetter = StringTable.GetString(1771174005)
            Case 26
                lastColumnLetter = StringTable.GetString(1771067572)
        End Select

        SheetView.TopMargin = 0.7
        SheetView.SetLeftMargin(0.6)
        SheetView.BottomMargin = 1
        SheetView.HeaderMargin = 0.5
        SheetView.SetRightMargin(0.4)
        SheetView.SetFooterMargin(0.5)

        ' The center header is set only when the report spans more than one page.
        If (pageCount > 1) Then
            SheetView.CenterHeader = StringTable.GetString(1771081910)
        Else
            SheetView.CenterHeader = String.Empty
        End If

        SheetView.PrintGridlines = False
        ' The title-row reference is built from the rows one and three above the first data row.
        SheetView.SetPrintTitleRows(StringTable.GetString(1771136450) + Trim(Str(firstDataRow - 1)) + StringTable.GetString(1771067532) + Trim(Str(firstDataRow - 3)))
        ' The print area ends at the chosen column string and lastRow.
        SheetView.SetPrintArea(StringTable.GetString(1771067526) + lastColumnLetter + Trim(Str(lastRow)))

        SheetView.SelectRange(1, 1, lastRow, lastColumn)

        ' Narrows the selection back to a single cell after the full range has been selected.
        SheetView.SelectRange(8, 2, 8, 2)

        SheetView.LeftFooter = StringTable.GetString(1771067536) & Today & StringTable.GetString(1771166221) & TimeOfDay

        SheetView.CenterHorizontally = True
        ' This is the same condition that made pageCount greater than 1, so fitting to pages is
        ' applied only to multi-page output.
        If (lastRow > 70) Then
            SheetView.FitToPages(400, True, pageCount, 1)
        End If

        pageSetup = SheetView.ActiveWorksheet.PageSetup
        ' ExtendedFlag chooses Legal paper; otherwise Letter is used.
        If (ReportBuilder.ExtendedFlag) Then
            pageSetup.PaperSize = PaperSize.Legal
        Else
            pageSetup.PaperSize = PaperSize.Letter
        End If

        SheetView.SetRightHeader(ReportBuilder.ReportTitle + StringTable.GetString(1771067587))

        If (ReportBuilder.OrientationMode = 1) Then
            SheetView.SetPrintOptions(True, False)
        Else
            SheetView.SetPrintOptions(True, False)
        End If

        SheetView.Focus()

        Exit Sub

' An error anywhere above ends the handler here, keeping whatever page settings were already
' applied.
ErrorHandler:

    End Sub


    ''' <summary>
    ''' Runs the same search as LoadConfigEntry. HasGroups and openFlag are left at 1 afterwards, so
    ''' a caller that needs them cleared must do so itself.
    ''' </summary>
    Private Sub FindConfigEntry(ByVal searchKey As String, ByRef foundKey As String, ByRef openFlag As Integer, ByRef found As Integer, ByRef fileMode As Integer, ByVal headerLine As String, ByVal dataLine As String)

        foundKey = searchKey

        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 1

        openFlag = 1
        found = 0
        fileMode = 2

        ReportBuilder.OpenDataFile(ReportBuilder.ConfigValues, fileMode, ReportBuilder.IsExtended, ReportBuilder.HasGroups, openFlag)

        If EOF(ReportBuilder.FileHandle) = False Then
            headerLine = LineInput(ReportBuilder.FileHandle)
            headerLine = LineInput(ReportBuilder.FileHandle)
        End If

        If InStr(1, UCase(headerLine), StringTable.GetString(1771155682), CompareMethod.Binary) > 0 Then
            ReportBuilder.LabelWidth = 12
        Else
            ReportBuilder.LabelWidth = 8
        End If

        Do
            If EOF(ReportBuilder.FileHandle) = False Then
                dataLine = LineInput(ReportBuilder.FileHandle)
            End If

            If Trim(Strings.Left(dataLine, ReportBuilder.LabelWidth)) = foundKey Then
                found = 1
                Exit Do
            End If

        Loop Until ((InStr(1, UCase(dataLine), StringTable.GetString(1771156404), CompareMethod.Binary) > 0) Or (InStr(1, UCase(dataLine), StringTable.GetString(1771156356), CompareMethod.Binary) > 0)) OrElse (EOF(ReportBuilder.FileHandle) = True)

        FileClose(ReportBuilder.FileHandle)

    End Sub

    ''' <summary>
    ''' In mode 1 the search key comes from columnName, with an alias taking priority. In other
    ''' modes searchKey is used as passed. IsExtended, HasGroups and openFlag are not set here, so
    ''' their current values reach OpenDataFile.
    ''' </summary>
    Private Sub ApplyColumnWidth(ByRef found As Integer, ByRef mode As Integer, ByRef columnName As String, ByRef searchKey As String, ByRef aliasFound As Integer, ByRef aliasName As String, ByRef fileMode As Integer, ByVal openFlag As Integer, ByVal headerLine As String, ByVal dataLine As String, ByVal columnIndex As Single)

        Dim aliasIndex As Integer = 0

        found = 0

        If mode = 1 Then
            searchKey = StringTable.GetString(1771162482) + columnName
            aliasFound = 0
            aliasName = String.Empty
            ' With aliases loaded, the first AliasKeys entry equal to columnName replaces the key
            ' with the matching AliasValues entry. It also records columnName in aliasName and
            ' sets aliasFound to 1.
            If ReportBuilder.AliasCount > 0 Then
                For aliasIndex = 1 To UBound(ReportBuilder.AliasKeys, 1)
                    If columnName = ReportBuilder.AliasKeys(aliasIndex) Then
                        aliasName = columnName
                        searchKey = ReportBuilder.AliasValues(aliasIndex)
                        aliasFound = 1
                        Exit For
                    End If
                Next
            End If
        End If

        fileMode = 2

        ReportBuilder.OpenDataFile(ReportBuilder.ConfigValues, fileMode, ReportBuilder.IsExtended, ReportBuilder.HasGroups, openFlag)

        If EOF(ReportBuilder.FileHandle) = False Then
            headerLine = LineInput(ReportBuilder.FileHandle)
            headerLine = LineInput(ReportBuilder.FileHandle)
        End If

        If InStr(1, UCase(headerLine), StringTable.GetString(1771155682), CompareMethod.Binary) > 0 Then
            ReportBuilder.LabelWidth = 12
        Else
            ReportBuilder.LabelWidth = 8
        End If

        Do
            If EOF(ReportBuilder.FileHandle) = False Then
                dataLine = LineInput(ReportBuilder.FileHandle)
            End If

            ' In mode 1 a match writes the key into the sheet at CInt(columnIndex), 1 and into
            ' columnName. CInt rounds a fractional Single to the nearest whole number, with halves
            ' going to the even neighbour.
            If Trim(Strings.Left(dataLine, ReportBuilder.LabelWidth)) = searchKey Then
                If mode = 1 Then
                    SheetView.SetCellText(CInt(columnIndex), 1, searchKey)
                    columnName = searchKey
                End If
                found = 1
                Exit Do
            End If

        Loop Until ((InStr(1, UCase(dataLine), StringTable.GetString(1771156404), CompareMethod.Binary) > 0) Or (InStr(1, UCase(dataLine), StringTable.GetString(1771156356), CompareMethod.Binary) > 0)) OrElse (EOF(ReportBuilder.FileHandle) = True)

        FileClose(ReportBuilder.FileHandle)

        ' mode is reset on every exit, so the caller must set it again before the next call.
        mode = 0

    End Sub

End Class
