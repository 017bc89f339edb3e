' Writes a plain-text control file, FRMTPXL.CTL under BasePath, as label/value lines: sheet names,
' read options, output name and path, and optional column-width and row-height tables. Before that
' it stamps a header into the already open log file. The values come from shared module state:
' ConfigValues, Flags, GroupCounts, KeywordFlags, ItemTexts and FallbackName. The routine also
' writes defaults back into ConfigValues and KeywordFlags, so later code sees the filled-in
' values. Any runtime error sets ConfigFileLoader.ErrorFlag to 1 and closes the control file if it
' was opened; no control file content is guaranteed after a failure.
Partial Public Module ReportBuilder

#Region "Variables And Structures"
    '
    '
#End Region
#Region "Procedures"
    '
    ' Beginning of procedures
    '
    Public Sub WriteReport3()
        ' Writes the instructions on how the file is to be formatted into
        ' the xls file. Each form will look for information that will tell
        ' the program how to format the file.
        Dim index As Integer, maxValue As Integer, upper As Integer, maxHeight As Integer, sheetIndex As Integer
        Dim text As String
        Dim tabColumn As Integer
        ' Lets the error handler close the handle only when FileOpen actually succeeded, since an
        ' error in the log header comes before the file exists.
        Dim fileOpened As Boolean
        '
        ' Procedure writes the control file responsible
        ' for setting up and formatting the file for export
        On Error GoTo ErrorHandler
        '
        ConfigFileLoader.ReportPath = BasePath & "FRMTPXL.CTL"
        PrintLine(LogFileNumber, "'")
        PrintLine(LogFileNumber, "'")
        PrintLine(LogFileNumber, "'     Control file for " & ReportName & StringTable.drh(1771172467) & MachineName & StringTable.drh(1771145401) & Now)
        PrintLine(LogFileNumber, "'")
        PrintLine(LogFileNumber, "'")
        ' FreeFile returns an unused file number, kept in the shared FileHandle for every later
        ' PrintLine and the close.
        FileHandle = FreeFile() ' Next available file number
        FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Output)
        fileOpened = True
        PrintLine(FileHandle, "'This control file describes the form layout for the ", ConfigFileLoader.ReportPath, "' file:", ReportName)
        PrintLine(FileHandle, "")
        ' TAB(60) moves each value to column 60 so that all values line up under one another
        ' regardless of label length.
        tabColumn = 60
        ' Sheet names cascade. An empty Sheet1 becomes SHEET1, an empty Sheet2 copies Sheet1, and
        ' an empty Sheet3 copies Sheet2. If only Sheet1 is "DATA", all three lines read DATA, and
        ' those defaults stay in ConfigValues.
        If ConfigValues(5) = "" Then ConfigValues(5) = "SHEET1"         ' Use default name if no name was given above
        PrintLine(FileHandle, "Sheet1 Name: ", TAB(tabColumn), ConfigValues(5))
        If Len(ConfigValues(6)) = 0 Then ConfigValues(6) = ConfigValues(5)
        PrintLine(FileHandle, "Sheet2 Name: ", TAB(tabColumn), ConfigValues(6))
        If Len(ConfigValues(7)) = 0 Then ConfigValues(7) = ConfigValues(6)
        PrintLine(FileHandle, "Sheet3 Name: ", TAB(tabColumn), ConfigValues(7))
        PrintLine(FileHandle, "Default Workbook Name: ", TAB(tabColumn), ConfigValues(14))
        PrintLine(FileHandle, "Default Worksheet Name: ", TAB(tabColumn), ConfigValues(15))
        If Flags(5) = 1 Then
            text = "Yes"
        Else
            text = "No"
        End If
        PrintLine(FileHandle, "Overwrite any existing file: ", TAB(tabColumn), text)
        ' GroupCounts(0) selects how the sheets are described. Values 0 and 1 take fixed texts,
        ' and 1 adds a suffix chosen by Flags(2). Value 2 lists sheet numbers. Any other value
        ' leaves text as the Yes/No from the overwrite line.
        If GroupCounts(0) = 0 Then text = StringTable.drh(1771145304)
        If GroupCounts(0) = 1 Then
            text = StringTable.drh(1771145298)
            If Flags(2) = 0 Then
                text = text & StringTable.drh(1771144835)
            Else
                text = text & StringTable.drh(1771144853)
            End If
        End If
        ' Str gives positive numbers a leading space, which LTrim strips. A semicolon is added
        ' when the next entry is positive and ParseNumber of the text so far is positive. For
        ' GroupCounts 2,1,0,3, with ParseNumber reading "1" as positive, the text becomes "1;3".
        If GroupCounts(0) = 2 Then                                          ' Read specified sheets
            text = ""
            For sheetIndex = 1 To UBound(GroupCounts, 1)
                If GroupCounts(sheetIndex) > 0 Then text = text & LTrim(Str(GroupCounts(sheetIndex)))         ' Build a string indicating the sheets to be processed
                If sheetIndex + 1 <= UBound(GroupCounts, 1) Then
                    If GroupCounts(sheetIndex + 1) > 0 And ParseNumber(text) > 0 Then text = text & ";"    ' Separate with semicolon
                End If
            Next sheetIndex
        End If
        PrintLine(FileHandle, "Sheets to be read: ", TAB(tabColumn), text)
        PrintLine(FileHandle, "First row to be read: ", TAB(tabColumn), ConfigValues(8))
        If Flags(15) <> 0 Then PrintLine(FileHandle, "Import comments: ", TAB(tabColumn), "Yes")
        If Flags(3) = 1 Then                                                ' Read cell formats
            text = "Yes"
        Else
            text = "No"
        End If
        PrintLine(FileHandle, "Read formats from cells: ", TAB(tabColumn), text)
        If ParseNumber(ConfigValues(10)) > 0 Then ConfigFileLoader.ErrorFlag = 1
        text = "No"
        If Flags(17) <> 0 Then
            If Flags(17) <> 0 Then
                text = "Yes"
            Else
                text = "No"
            End If
        End If
        PrintLine(FileHandle, "Read more than 255 chars per block: ", TAB(tabColumn), text)
        PrintLine(FileHandle, "Beginning sheet row number: ", TAB(tabColumn), ConfigValues(10))
        ' The formula option is written only when Precision equals -3; otherwise the line is left
        ' out entirely.
        If Precision = -3 Then
            If Flags(14) = 1 Then                                           ' Read formulas from cells
                text = "Yes"
            Else
                text = "No"
            End If
            PrintLine(FileHandle, "Read from cell formula: ", TAB(tabColumn), text)
        End If
        ' Any positive ActiveCount selects delimited text output; zero or negative writes No.
        If ActiveCount > 0 Then                                             ' Output as delimited text file
            PrintLine(FileHandle, "Format output as delimited text: ", TAB(tabColumn), "Yes")
        Else
            PrintLine(FileHandle, "Format output as delimited text: ", TAB(tabColumn), "No")
        End If
        ' These flags act as Booleans: any nonzero value writes a Yes line, and zero omits the
        ' line rather than writing No.
        If Flags(22) Then PrintLine(FileHandle, "Check for EOF marker: ", TAB(tabColumn), "Yes")
        If Flags(23) Then PrintLine(FileHandle, "Preserve double-quotes: ", TAB(tabColumn), "Yes")
        ' Names ending in .xls, .xlsx or .xlsm are written unchanged. A .csv name is replaced by
        ' FallbackName when that is non-empty, and otherwise is not written. EndsWith here is
        ' case-sensitive, so ".XLS" matches none of the cases.
        If (ConfigValues(9).EndsWith(".xls") Or ConfigValues(9).EndsWith(".xlsx") Or ConfigValues(9).EndsWith(".xlsm") Or ConfigValues(9).EndsWith(".csv")) AndAlso Len(ConfigValues(9)) <> 0 Then
            If ConfigValues(9).EndsWith(".csv") Then
                If FallbackName <> "" Then
                    ConfigValues(9) = FallbackName ' Workbook name
                    PrintLine(FileHandle, "Output file name:", SPC(5), ConfigValues(9))
                End If
            Else
                PrintLine(FileHandle, "Output file name:", SPC(5), ConfigValues(9))
            End If
        End If
        ' An empty output name is filled from FallbackName, both in the file and in
        ' ConfigValues(9).
        If ConfigValues(9) = "" Then
            If FallbackName <> "" Then
                ConfigValues(9) = FallbackName
                PrintLine(FileHandle, "Output file name:", SPC(5), ConfigValues(9))
            End If
        End If
        ' The path line needs both a non-empty ConfigValues(11) and a non-empty FallbackName.
        If Len(ConfigValues(11)) <> 0 Then
            If FallbackName <> "" Then PrintLine(FileHandle, "Output file path: ", TAB(tabColumn), ConfigValues(11))
        End If
        If ModeFlag = 1 Then PrintLine(FileHandle, "Overwrite the file: ", TAB(tabColumn), "Yes")
        If ItemCount > 0 Then
            upper = ItemCount
        Else
            upper = UBound(ItemTexts, 1)
        End If
        ' The width and height tables are written if any of five candidate files exists.
        ' Candidates are COLSWTH.CTL under BasePath and two table-named files under DefaultFolder
        ' or ReferenceFile; Dir$ returns an empty string when nothing matches.
        If Dir$(BasePath & "COLSWTH.CTL", vbNormal) <> "" Or
            Dir$(ConfigFileLoader.DefaultFolder & StringTable.drh(1771145237), vbNormal) <> "" Or
            Dir$(ConfigFileLoader.DefaultFolder & StringTable.drh(1771145316), vbNormal) <> "" Or
            Dir$(ConfigFileLoader.ReferenceFile & StringTable.drh(1771145237), vbNormal) <> "" Or
            Dir$(ConfigFileLoader.ReferenceFile & StringTable.drh(1771145316), vbNormal) <> "" Then
            PrintLine(FileHandle, "")
            PrintLine(FileHandle, "'Set the specified column width, and autofit everything else")
            ' The first pass finds the largest entry 1..11 of KeywordFlags row 1 that does not
            ' exceed UBound(ItemTexts). With values 3, 0, 9 and a bound of 5 the maximum is 3.
            For index = 1 To 11
                If maxValue < KeywordFlags(1, index) And KeywordFlags(1, index) <= UBound(ItemTexts, 1) Then maxValue = KeywordFlags(1, index)
            Next index
            For index = 1 To 11
                ' Entries that are zero, negative or above the bound are overwritten in
                ' KeywordFlags with that maximum. In the example, 0 and 9 both become 3. Each line
                ' is then written as the index, a tab to column 4, and the value.
                If KeywordFlags(1, index) <= 0 Or KeywordFlags(1, index) > UBound(ItemTexts, 1) Then KeywordFlags(1, index) = maxValue
                If Len(Trim(Str(KeywordFlags(1, index)))) <> 0 Then
                    PrintLine(FileHandle, Trim(Str(index)), TAB(4), Trim(Str(KeywordFlags(1, index))))
                End If
            Next index
            ' Reset so the row 0 pass does not inherit the maximum found in row 1.
            maxValue = 0
            PrintLine(FileHandle, "")
            PrintLine(FileHandle, "'Set specified row height, and autofit everything else")
            For index = LBound(KeywordFlags, 2) To 12
                If maxValue < KeywordFlags(0, index) And KeywordFlags(0, index) <= UBound(ItemTexts, 1) Then maxValue = KeywordFlags(0, index)
            Next index
            For index = 1 To 12
                If KeywordFlags(0, index) <= 0 Or KeywordFlags(0, index) > UBound(ItemTexts, 1) Then KeywordFlags(0, index) = maxValue
                If Len(Trim(Str(KeywordFlags(0, index)))) <> 0 Then
                    PrintLine(FileHandle, Trim(Str(index)), TAB(4), Trim(Str(KeywordFlags(0, index))))
                End If
            Next index
        End If
        ' A separate set of candidate files triggers the table from row 2 of KeywordFlags. It uses
        ' the same find-maximum-then-replace scheme, but across the whole second dimension rather
        ' than a fixed count.
        If Dir$(BasePath & "ROWHT.CTL", vbNormal) <> "" Or Dir$(ConfigFileLoader.DefaultFolder & StringTable.drh(1771145275), vbNormal) <> "" Or
            Dir$(ConfigFileLoader.DefaultFolder & StringTable.drh(1771145226), vbNormal) <> "" Or Dir$(ConfigFileLoader.ReferenceFile & StringTable.drh(1771145275), vbNormal) <> "" Or
            Dir$(ConfigFileLoader.ReferenceFile & StringTable.drh(1771145226), vbNormal) <> "" Then
            PrintLine(FileHandle, "")
            PrintLine(FileHandle, "'Set the specified row height, and auto height for everything else")
            upper = UBound(KeywordFlags, 2)
            For index = 1 To upper
                If maxHeight < KeywordFlags(2, index) And KeywordFlags(2, index) <= UBound(ItemTexts, 1) Then maxHeight = KeywordFlags(2, index)
            Next index
            upper = UBound(KeywordFlags, 2)
            For index = 1 To upper
                If KeywordFlags(2, index) <= 0 Or KeywordFlags(2, index) > UBound(ItemTexts, 1) Then KeywordFlags(2, index) = maxHeight
                If Len(Trim(Str(KeywordFlags(2, index)))) <> 0 Then
                    PrintLine(FileHandle, Trim(Str(index)), TAB(4), Trim(Str(KeywordFlags(2, index))))
                End If
            Next index
        End If
        ' Exit Sub keeps the normal path from falling into the error handler after the file is
        ' closed.
        FileClose(FileHandle)                                   ' Close file and exit
        Exit Sub                                                ' back to calling procedure
ErrorHandler:     ' Error processing
        ' Setting ErrorFlag is the only failure signal to the caller; the error is not raised
        ' again, and the control file may be left partly written.
        ConfigFileLoader.ErrorFlag = 1
        If fileOpened Then FileClose(FileHandle)
    End Sub
#End Region
End Module
